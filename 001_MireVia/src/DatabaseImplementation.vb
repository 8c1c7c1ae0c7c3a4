''' <summary>
''' Provides database helpers over the caller's IDb. GetSQL turns a single scalar result into text,
''' GetID looks up a record's numeric ID by name for a chosen record type, and CreateRoleDefinition
''' inserts or updates a role definition keyed by its GUID. CreateRoleDefinition relies on GetSQL's
''' "-9999" sentinel to choose between update and insert, and on IsRemoteSqlValue to render the
''' IsRemote column. Exceptions are logged with the calling assembly's name rather than thrown.
''' </summary>
Public Module DatabaseImplementation
    ''' <summary>
    ''' Turns whatever ExecuteScalar returns into a string: "-9999" for no row or a database null,
    ''' ASCII text for a byte array, and plain text otherwise. On an exception it logs and returns
    ''' Nothing, which is distinct from the sentinel.
    ''' </summary>
    Public Function GetSQL(ByVal SQL As String, ByVal db As Interfaces.IDb) As String
        Try
            Dim value As Object = db.ExecuteScalar(SQL)
            If TypeOf value Is DBNull Or value Is Nothing Then Return "-9999"
            ' ASCII decoding turns any byte above 127 into '?'.
            If TypeOf value Is Byte() Then
                Return System.Text.Encoding.ASCII.GetString(DirectCast(value, Byte()))
            End If
            If TypeOf value Is ULong Or TypeOf value Is SByte Then
                ' ULong and SByte values are widened to Int64, and the String return type converts
                ' that number to decimal text. A ULong above Int64.MaxValue makes Convert.ToInt64
                ' throw, which ends in the Catch.
                Return Convert.ToInt64(value)
            End If
            Return CType(value, String)
        Catch ex As Exception
            LogEvent(String.Format("Plugin Error {0}: GetSQL {1}", Reflection.Assembly.GetCallingAssembly.FullName, ex.Message))
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Maps DataType to a table and a name column, then returns the ID the database gives for Name,
    ''' converted to Integer. An empty Name returns -9999 without querying. A DataType with no case,
    ''' or any exception, returns 0.
    ''' </summary>
    Public Function GetID(ByVal Name As String, ByVal DataType As EvvaLin.Interfaces.IDDataTypes, ByVal StrictMode As Boolean, usePackedScripts As Boolean, ByVal db As Interfaces.IDb) As Integer
        If Name = "" Then Return -9999
        Try
            Dim likeString As String = " Like "
            ' StrictMode switches the comparison from LIKE to =. Name is escaped through
            ' StringUtilities in both cases.
            If StrictMode Then likeString = " = "
            Select Case DataType
                Case EvvaLin.Interfaces.IDDataTypes.eClient
                    ' Every case passes "-9999" as the second GetValue argument, the same sentinel
                    ' this function returns for an empty Name.
                    Return db.GetValue(String.Format("Select ClientID From Clients Where Name{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                Case EvvaLin.Interfaces.IDDataTypes.eComputer
                    Return db.GetValue(String.Format("Select ComputerID From Computers Where Name{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                Case EvvaLin.Interfaces.IDDataTypes.eContact
                    ' Contacts are matched on lastName, not on a Name column.
                    Return db.GetValue(String.Format("Select ContactID From Contacts Where lastName{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                Case EvvaLin.Interfaces.IDDataTypes.eCustomCommand
                    Return db.GetValue(String.Format("Select ID From Customcommands Where Name{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                Case EvvaLin.Interfaces.IDDataTypes.eGroup
                    Return db.GetValue(String.Format("Select GroupID From mastergroups Where Name{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                Case EvvaLin.Interfaces.IDDataTypes.eLocation
                    Return db.GetValue(String.Format("Select LocationID From Locations Where Name{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                Case EvvaLin.Interfaces.IDDataTypes.eSchedule
                    Return db.GetValue(String.Format("Select ScheduleID From Schedules Where Name{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                Case EvvaLin.Interfaces.IDDataTypes.eScript
                    ' usePackedScripts chooses between the LT_Scripts table, matched on
                    ' ScriptName, and the Scripts table, matched on Name.
                    If usePackedScripts Then
                        Return db.GetValue(String.Format("Select ScriptID From LT_Scripts Where ScriptName{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                    Else
                        Return db.GetValue(String.Format("Select ScriptID From Scripts Where Name{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                    End If
                Case EvvaLin.Interfaces.IDDataTypes.eSensor
                    Return db.GetValue(String.Format("Select SensID From SensorChecks Where Name{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                Case EvvaLin.Interfaces.IDDataTypes.eTemplate
                    Return db.GetValue(String.Format("Select TemplateID From Templates Where Name{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                Case EvvaLin.Interfaces.IDDataTypes.eTicket
                    ' Tickets are matched on Subject.
                    Return db.GetValue(String.Format("Select TicketID From Tickets Where Subject{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                Case EvvaLin.Interfaces.IDDataTypes.eApp
                    Return db.GetValue(String.Format("Select AppID From AvailableApps Where Name{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                Case EvvaLin.Interfaces.IDDataTypes.eUser
                    Return db.GetValue(String.Format("Select UserID From Users Where Name{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                Case EvvaLin.Interfaces.IDDataTypes.eComputerEF
                    ' All the extra-field cases read the ExtraField table and differ only in the
                    ' Form value, 1 to 6, which keeps each record type's fields apart.
                    Return db.GetValue(String.Format("Select ID From ExtraField Where Form=1 and Name{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                Case EvvaLin.Interfaces.IDDataTypes.eContactEF
                    Return db.GetValue(String.Format("Select ID From ExtraField Where Form=2 and Name{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                Case EvvaLin.Interfaces.IDDataTypes.eLocationEF
                    Return db.GetValue(String.Format("Select ID From ExtraField Where Form=3 and Name{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                Case EvvaLin.Interfaces.IDDataTypes.eTicketEF
                    Return db.GetValue(String.Format("Select ID From ExtraField Where Form=4 and Name{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                Case EvvaLin.Interfaces.IDDataTypes.eOpportunityEF
                    Return db.GetValue(String.Format("Select ID From ExtraField Where Form=5 and Name{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                Case EvvaLin.Interfaces.IDDataTypes.eProjectEF
                    Return db.GetValue(String.Format("Select ID From ExtraField Where Form=6 and Name{0}'{1}';", likeString, StringUtilities.EscapeStringForSql(Name)), "-9999", False)
                ' Unlisted types fall out of the Select and reach the final Return 0.
                Case Else
            End Select
        Catch ex As Exception
            LogEvent(String.Format("Plugin Error {0}: {1}", Reflection.Assembly.GetCallingAssembly.FullName, ex.Message))
        End Try
        Return 0
    End Function


    ''' <summary>
    ''' Inserts or updates a role definition keyed by guid. If a row with that RoleDetectionGUID
    ''' exists, it is updated in place and its RoleDefinitionId is returned as text. Otherwise a new
    ''' row is inserted and db.Execute's result is returned as text.
    ''' </summary>
    Public Function CreateRoleDefinition(argName As String, argType As String, argSubType As String, _
                                         argDetection As String, argMethod As String, argSerialKey As String, _
                                         argProductKey As String, argExpectedResult As String, _
                                         argIsRemote As String, _
                                         ByVal guid As Guid, ByVal db As Interfaces.IDb) As String
        Dim columnList As String
        ' The INSERT supplies its values in this column order, which differs from the parameter
        ' order. argMethod fills ComparisonOperator, and argExpectedResult fills ComparisonResult
        ' ahead of the serial and product keys.
        columnList = " `RoleName`, `RoleType`, `RoleSubType`, `DetectionString`, `ComparisonOperator`, `ComparisonResult`, `SerialKeyString`, `ProductKeyString`, `RoleDetectionGuid`, `IsRemote` "
        Dim result As String
        ' Guid.ToString gives hex digits and hyphens, which contain no LIKE wildcards, so this
        ' LIKE acts as an exact match on the GUID.
        result = GetSQL("SELECT RoleDefinitionId FROM RoleDefinitions WHERE RoleDetectionGUID LIKE '" + guid.ToString() + "'", db)
        ' GetSQL returns "-9999" only for no row or a null. The Nothing it returns on error
        ' compares as an empty string, which is also unequal, so an error takes the update branch
        ' as well.
        If result <> "-9999" Then

            db.Execute("UPDATE RoleDefinitions SET `RoleName`='" + StringUtilities.EscapeStringForSql(argName) + "', `RoleType`='" + StringUtilities.EscapeStringForSql(argType) + "', `RoleSubType`='" + StringUtilities.EscapeStringForSql(argSubType) + "', `DetectionString`='" + StringUtilities.EscapeStringForSql(argDetection) + "', `ComparisonOperator`='" + StringUtilities.EscapeStringForSql(argMethod) + "', `ComparisonResult`='" + StringUtilities.EscapeStringForSql(argExpectedResult) + "', `SerialKeyString`='" + StringUtilities.EscapeStringForSql(argSerialKey) + "', `ProductKeyString`='" + StringUtilities.EscapeStringForSql(argProductKey) + "', `IsRemote`=" + IsRemoteSqlValue(argIsRemote) + " WHERE RoleDetectionGUID LIKE '" + guid.ToString() + "' ", False)
            Return result
        End If
        ' The GUID goes in without escaping, since Guid.ToString yields only hex digits and
        ' hyphens. IsRemote is placed without quotes because IsRemoteSqlValue adds its own quoting
        ' when needed.
        Return db.Execute("INSERT INTO RoleDefinitions(" + columnList + ") VALUES('" + StringUtilities.EscapeStringForSql(argName) + "','" + StringUtilities.EscapeStringForSql(argType) + "','" + StringUtilities.EscapeStringForSql(argSubType) + "','" + StringUtilities.EscapeStringForSql(argDetection) + "','" + StringUtilities.EscapeStringForSql(argMethod) + "','" + _
                                 StringUtilities.EscapeStringForSql(argExpectedResult) + "','" + _
                                 StringUtilities.EscapeStringForSql(argSerialKey) + "','" + StringUtilities.EscapeStringForSql(argProductKey) + "','" + guid.ToString() + "'," + IsRemoteSqlValue(argIsRemote) + ")", False).ToString
    End Function

    ''' <summary>
    ''' Text that Boolean.TryParse accepts, such as "true" or "False", becomes a bare 1 or 0.
    ''' Anything else, such as "1" or "yes", is escaped and wrapped in quotes, giving '1' or 'yes'.
    ''' </summary>
    Private Function IsRemoteSqlValue(ByVal value As String) As String
        Dim flag As Boolean
        If Boolean.TryParse(value, flag) Then Return If(flag, "1", "0")
        Return "'" + StringUtilities.EscapeStringForSql(value) + "'"
    End Function
End Module
