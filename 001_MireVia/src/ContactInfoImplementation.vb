' Reads one contact row, together with its client's name, into a ContactInfo, and writes a
' ContactInfo back as a partial UPDATE. Both functions use the database handle passed in by the
' caller and build the SQL text directly. Reads map columns by position, and writes include only
' the fields the caller has set. Failures are logged through LogEvent instead of being thrown, so
' callers get a partly filled object or a False result.
Imports System.Text
Imports EvvaLin.Interfaces

Public Module ContactInfoImplementation
    ''' <summary>
    ''' Always returns an info object. A missing row or an exception is only logged, so the caller
    ''' may get a default or partly filled ContactInfo.
    ''' </summary>
    Public Function GetContactInfo(ByVal ID As Integer, ByVal db As Interfaces.IDb) As ContactInfo
        Dim info As New ContactInfo
        Try
            Dim sSQL As String
            ' The DR.Item(n) reads below depend on the column positions in this list: 0 is
            ' ContactID through 18 NetBiosName, then 19 Last_Date, 20 Last_User, 21 ExternalID and
            ' 22 GUID. Inserting or reordering a column shifts every later index. ClientName comes
            ' from the LEFT JOIN and is null when no client matches.
            sSQL = "select contacts.`ContactID`, contacts.`LocationID`, contacts.`ClientID`, contacts.`Firstname`, contacts.`LastName`, contacts.`Address1`, contacts.`Address2`, contacts.`City`, contacts.`State`, contacts.`Zip`, contacts.`Phone`, contacts.`Cell`, contacts.`Fax`, contacts.`Pager`, contacts.`Email`, contacts.`MSN`, contacts.`AIM`, contacts.`ICQ`, contacts.`NetBiosName`, contacts.`Last_Date`, contacts.`Last_User`, contacts.`ExternalID`, contacts.`GUID`, contacts.`password`,Clients.Name as ClientName From contacts LEFT Join Clients on Clients.ClientID=Contacts.ClientID where ContactID= " & ID
            Using cDS As DataSet = db.ExecuteDataSet(sSQL, False)
                If Not cDS Is Nothing AndAlso cDS.Tables.Count > 0 AndAlso cDS.Tables(0).Rows.Count > 0 Then
                    ' Each returned row overwrites the same info, so if several rows come back the
                    ' last one's values are kept.
                    For Each DR As DataRow In cDS.Tables(0).Rows()
                        ' If appear not to have problems, then do the assignments
                        info.ContactID = ID
                        info.LocationID = DR.Item(1)
                        info.ClientID = DR.Item(2)
                        ' ClientName is read only for a positive ClientID; otherwise it keeps the
                        ' ContactInfo default.
                        If info.ClientID > 0 Then
                            info.ClientName = DR.Item("ClientName").ToString
                        End If
                        info.FirstName = DR.Item(3).ToString
                        info.LastName = DR.Item(4).ToString
                        info.Address1 = DR.Item(5).ToString
                        info.Address2 = DR.Item(6).ToString
                        info.City = DR.Item(7).ToString
                        info.State = DR.Item(8).ToString
                        info.Zipcode = DR.Item(9).ToString
                        info.Phone = DR.Item(10).ToString
                        info.Cell = DR.Item(11).ToString
                        info.Fax = DR.Item(12).ToString
                        info.Pager = DR.Item(13).ToString
                        info.Email = DR.Item(14).ToString
                        info.MSN = DR.Item(15).ToString
                        info.AIM = DR.Item(16).ToString
                        info.ICQ = DR.Item(17).ToString
                        info.NetBiosName = DR.Item(18).ToString
                        info.ExternalID = DR.Item(21).ToString
                        ' When the column is null, GUID keeps its default instead of becoming an
                        ' empty string.
                        If Not DR.IsNull(22) Then
                            info.GUID = DR.Item(22).ToString
                        End If

                        Try
                            ' Keeps the part of Last_User before the first '@'. For example,
                            ' "jdoe@host" gives "jdoe". With no '@', IndexOf returns -1, Math.Max
                            ' raises it to 0 and Substring(0, 0) gives an empty string. A failure
                            ' here or in the Last_Date conversion is swallowed and never reaches
                            ' the outer handler.
                            info.Last_User = DR.Item(20).ToString.Substring(0, Math.Max(DR.Item(20).ToString.IndexOf("@"c), 0))
                            info.Last_Date = DR.Item(19)
                        Catch
                        End Try
                    Next
                Else
                    LogEvent("Plugin Load Contact Not Found: " & ID)
                End If
            End Using
        Catch ex As Exception
            LogEvent("Plugin Load Contact error: " & ex.Message)
        End Try
        Return info
    End Function

    ''' <summary>
    ''' Writes only the fields that carry a value. Integer fields are skipped when they hold -9999
    ''' and string fields when they are Nothing, so an empty string does clear its column. Returns
    ''' True once the statement has run, and False for a ContactID below 1 or on any exception.
    ''' </summary>
    Public Function SetContactInfo(ByVal ci As ContactInfo, ByVal db As Interfaces.IDb) As Boolean
        Try
            ' Cannot save a contact that does not exist at this point
            If Not ci.ContactID >= 1 Then Return False

            ' Every assignment appended below ends with a comma except netbiosname. Any trailing
            ' comma is trimmed before the WHERE clause is added.
            Dim m_sqlStatement As New StringBuilder("UPDATE Contacts SET ")

            If ci.ClientID <> -9999 Then
                m_sqlStatement.AppendFormat("ClientID='{0}',", ci.ClientID)
            End If
            If ci.LocationID <> -9999 Then
                m_sqlStatement.AppendFormat("LocationID='{0}',", ci.LocationID)
            End If
            If Not ci.FirstName Is Nothing Then
                m_sqlStatement.AppendFormat("firstname='{0}',", StringUtilities.EscapeStringForSql(ci.FirstName))
            End If
            If Not ci.LastName Is Nothing Then
                m_sqlStatement.AppendFormat("lastname='{0}',", StringUtilities.EscapeStringForSql(ci.LastName))
            End If
            If Not ci.Address1 Is Nothing Then
                m_sqlStatement.AppendFormat("address1='{0}',", StringUtilities.EscapeStringForSql(ci.Address1))
            End If
            If Not ci.Address2 Is Nothing Then
                m_sqlStatement.AppendFormat("address2='{0}',", StringUtilities.EscapeStringForSql(ci.Address2))
            End If
            If Not ci.City Is Nothing Then
                m_sqlStatement.AppendFormat("city='{0}',", StringUtilities.EscapeStringForSql(ci.City))
            End If
            If Not ci.State Is Nothing Then
                m_sqlStatement.AppendFormat("state='{0}',", StringUtilities.EscapeStringForSql(ci.State))
            End If
            If Not ci.Zipcode Is Nothing Then
                m_sqlStatement.AppendFormat("zip='{0}',", StringUtilities.EscapeStringForSql(ci.Zipcode))
            End If
            If Not ci.Phone Is Nothing Then
                m_sqlStatement.AppendFormat("phone='{0}',", StringUtilities.EscapeStringForSql(ci.Phone))
            End If
            If Not ci.Cell Is Nothing Then
                m_sqlStatement.AppendFormat("cell='{0}',", StringUtilities.EscapeStringForSql(ci.Cell))
            End If
            If Not ci.Fax Is Nothing Then
                m_sqlStatement.AppendFormat("fax='{0}',", StringUtilities.EscapeStringForSql(ci.Fax))
            End If
            If Not ci.Pager Is Nothing Then
                m_sqlStatement.AppendFormat("pager='{0}',", StringUtilities.EscapeStringForSql(ci.Pager))
            End If
            If Not ci.Email Is Nothing Then
                m_sqlStatement.AppendFormat("email='{0}',", StringUtilities.EscapeStringForSql(ci.Email))
            End If
            If Not ci.MSN Is Nothing Then
                m_sqlStatement.AppendFormat("msn='{0}',", StringUtilities.EscapeStringForSql(ci.MSN))
            End If
            If ci.ExternalID <> -9999 Then
                m_sqlStatement.AppendFormat("ExternalID='{0}',", ci.ExternalID)
            End If
            If Not ci.AIM Is Nothing Then
                m_sqlStatement.AppendFormat("aim='{0}',", StringUtilities.EscapeStringForSql(ci.AIM))
            End If
            If Not ci.ICQ Is Nothing Then
                m_sqlStatement.AppendFormat("icq='{0}',", StringUtilities.EscapeStringForSql(ci.ICQ))
            End If
            If Not ci.NetBiosName Is Nothing Then
                m_sqlStatement.AppendFormat("netbiosname='{0}'", StringUtilities.EscapeStringForSql(ci.NetBiosName))
            End If
            ' Example: with only FirstName "Ann" set on contact 7, this runs UPDATE Contacts SET
            ' firstname='Ann' WHERE ContactID=7 after TrimEnd has removed the comma.
            db.ExecuteNonQuery(String.Format("{0} WHERE ContactID={1}", m_sqlStatement.ToString.TrimEnd(",".ToCharArray), ci.ContactID), False)
            Return True
        Catch ex As Exception
            ' The log entry names the assembly that called this function, which tells which caller
            ' hit the error.
            LogEvent(String.Format("Plugin Error {0}: {1}", Reflection.Assembly.GetCallingAssembly.FullName, ex.Message))
        End Try
        Return False
    End Function

End Module
