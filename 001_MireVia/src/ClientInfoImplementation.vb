Imports System.Text
Imports EvvaLin.Interfaces
Imports EvvaLin.Data.Access
''' <summary>
''' Loads and saves rows of the clients table through an IDb.
''' </summary>
Public Module ClientInfoImplementation
    ''' <summary>
    ''' Used to load full client information from the database.
    ''' </summary>
    ''' <param name="ID">The ClientID of the client to load.</param>
    ''' <returns>A filled ClientInfo object</returns>
    Public Function GetClientInfo(ByVal ID As Integer, ByVal db As IDb) As ClientInfo
        ' Never returns Nothing: a missing row or a thrown error gives a ClientInfo holding only
        ' the defaults, and the cause is logged.
        Dim CI As New ClientInfo()

        Try
            Using DS As DataSet = db.ExecuteDataSet(String.Format("select `ClientID`, `Name`, `Firstname`, `LastName`, `Company`, `Address1`, `Address2`, `City`, `State`, `Zip`, `Phone`, `Fax`, `Comment`, `Last_Date`, `Last_User`, `Country`, `SupportMins`, `ExternalID`, `Flags`, `GUID`, `Permissions` From clients where ClientID= {0} Limit 1", ID), False)
                If DS IsNot Nothing AndAlso DS.Tables.Count > 0 AndAlso DS.Tables(0).Rows.Count > 0 Then
                    ' Columns are read by position, so the indexes must follow the select list (1
                    ' Name, 12 Comment, 16 SupportMins, 19 GUID); reordering the list shifts every
                    ' field.
                    For Each row As DataRow In DS.Tables(0).Rows
                        ' Unlike the other text fields, Name is left untouched rather than set to
                        ' "" when NULL.
                        If Not row.IsNull(1) Then CI.Name = row(1).ToString()
                        CI.ClientID = ID

                        If Not row.IsNull(2) Then
                            CI.FirstName = row(2).ToString()
                        Else
                            CI.FirstName = ""
                        End If

                        If Not row.IsNull(3) Then
                            CI.LastName = row(3).ToString()
                        Else
                            CI.LastName = ""
                        End If

                        If Not row.IsNull(4) Then
                            CI.Company = row(4).ToString()
                        Else
                            CI.Company = ""
                        End If

                        If Not row.IsNull(5) Then
                            CI.Address1 = row(5).ToString()
                        Else
                            CI.Address1 = ""
                        End If

                        If Not row.IsNull(6) Then
                            CI.Address2 = row(6).ToString()
                        Else
                            CI.Address2 = ""
                        End If

                        If Not row.IsNull(7) Then
                            CI.City = row(7).ToString()
                        Else
                            CI.City = ""
                        End If

                        If Not row.IsNull(8) Then
                            CI.State = row(8).ToString()
                        Else
                            CI.State = ""
                        End If

                        If Not row.IsNull(9) Then
                            CI.Zipcode = row(9).ToString()
                        Else
                            CI.Zipcode = ""
                        End If

                        If Not row.IsNull(10) Then
                            CI.Phone = row(10).ToString()
                        Else
                            CI.Phone = ""
                        End If

                        If Not row.IsNull(11) Then
                            CI.Fax = row(11).ToString()
                        Else
                            CI.Fax = ""
                        End If

                        If Not row.IsNull(12) Then
                            CI.Comment = row(12).ToString()
                        Else
                            CI.Comment = ""
                        End If

                        ' The value is converted to text and parsed back with CDate, so the parse
                        ' follows the current culture.
                        If Not row.IsNull(13) Then CI.Last_Date = CDate(row(13).ToString())

                        ' Keeps the part before the first '@', e.g. "admin@domain" gives "admin".
                        ' Without an '@', IndexOf returns -1, Substring throws, and the empty
                        ' Catch leaves Last_User unset.
                        Try
                            If Not row.IsNull(14) Then
                                CI.Last_User = row(14).ToString().Substring(0, row(14).ToString().IndexOf("@"c))
                            End If
                        Catch ex As Exception
                        End Try

                        If Not row.IsNull(15) Then
                            CI.Country = row(15).ToString()
                        Else
                            CI.Country = ""
                        End If
                        ' SupportMins and Flags have no null check; a NULL throws and ends the
                        ' load in the outer Catch.
                        CI.SupportMins = CInt(row(16))


                        If Not row.IsNull(17) Then
                            CI.ExternalID = CInt(row(17))
                        Else
                            ' A NULL ExternalID is read as 0.
                            CI.ExternalID = 0
                        End If
                        CI.Flags = CInt(row(18))
                        If Not row.IsNull(19) Then
                            CI.GUID = row(19).ToString()
                        End If

                    Next row
                Else
                    LogEvent("Plugin Load Client Not Found: " & ID)
                End If
            End Using
        Catch ex As Exception
            LogEvent("Plugin Load Client error: " & ex.Message)
        End Try

        Return CI
    End Function
    ''' <summary>
    ''' Writes only the fields that are not Nothing; -9999 in ExternalID, SupportMins or Flags
    ''' leaves that column unchanged. Returns False only when ClientID is below 1.
    ''' </summary>
    Public Function SetClientInfo(ByVal CI As ClientInfo, ByVal db As IDb) As Boolean
        Try
            If CI.ClientID < 1 Then Return False
            Dim Query As New StringBuilder("UPDATE clients SET ")

            If CI.FirstName IsNot Nothing Then Query.AppendFormat("FirstName='{0}',", StringUtilities.EscapeStringForSql(CI.FirstName))
            If CI.Name IsNot Nothing Then Query.AppendFormat("Name='{0}',", StringUtilities.EscapeStringForSql(CI.Name))
            If CI.LastName IsNot Nothing Then Query.AppendFormat("LastName='{0}',", StringUtilities.EscapeStringForSql(CI.LastName))
            If CI.Company IsNot Nothing Then Query.AppendFormat("Company='{0}',", StringUtilities.EscapeStringForSql(CI.Company))
            If CI.Address1 IsNot Nothing Then Query.AppendFormat("Address1='{0}',", StringUtilities.EscapeStringForSql(CI.Address1))
            If CI.Address2 IsNot Nothing Then Query.AppendFormat("Address2='{0}',", StringUtilities.EscapeStringForSql(CI.Address2))
            If CI.City IsNot Nothing Then Query.AppendFormat("City='{0}',", StringUtilities.EscapeStringForSql(CI.City))
            If CI.State IsNot Nothing Then Query.AppendFormat("State='{0}',", StringUtilities.EscapeStringForSql(CI.State))
            If CI.Zipcode IsNot Nothing Then Query.AppendFormat("Zip='{0}',", StringUtilities.EscapeStringForSql(CI.Zipcode))
            If CI.Country IsNot Nothing Then Query.AppendFormat("Country='{0}',", StringUtilities.EscapeStringForSql(CI.Country))
            If CI.ExternalID <> -9999 Then Query.AppendFormat("ExternalID='{0}',", CI.ExternalID)
            If CI.Phone IsNot Nothing Then Query.AppendFormat("Phone='{0}',", StringUtilities.EscapeStringForSql(CI.Phone))
            If CI.Fax IsNot Nothing Then Query.AppendFormat("Fax='{0}',", StringUtilities.EscapeStringForSql(CI.Fax))
            If CI.GUID IsNot Nothing Then Query.AppendFormat("`GUID`='{0}',", StringUtilities.EscapeStringForSql(CI.GUID))
            If CI.SupportMins <> -9999 Then Query.AppendFormat("SupportMins='{0}',", CI.SupportMins)
            If CI.Flags <> -9999 Then Query.AppendFormat("Flags='{0}',", CI.Flags)
            ' Comment comes last and has no comma; when it is Nothing, the TrimEnd below removes
            ' the comma left by the previous field.
            If CI.Comment IsNot Nothing Then Query.AppendFormat("Comment='{0}'", StringUtilities.EscapeStringForSql(CI.Comment))
            db.ExecuteNonQuery(String.Format("{0} WHERE ClientID={1}", Query.ToString().TrimEnd(","c), CI.ClientID), False)
        Catch ex As Exception
            ' The log names the calling assembly so the entry shows which plugin made the call.
            LogEvent(String.Format("Plugin Error {0}: {1}", System.Reflection.Assembly.GetCallingAssembly().FullName, ex.Message))
        End Try
        Return True
    End Function
End Module
