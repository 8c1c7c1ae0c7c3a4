Imports EvvaLin.Interfaces
Imports EvvaLin

Public Module LocationInfoImplementation
  ''' <summary>
  ''' Loads one location by ID into a LocationInfo2, reading columns by name. Nullable columns are
  ''' copied only when present, while ClientID, Data1 and Data2 are converted with no null check. A
  ''' missing row is logged. Any exception outside the Last_User block is logged by the outer
  ''' handler, so the caller always receives an object, possibly partly filled.
  ''' </summary>
  Public Function GetLocationInfo(ByVal ID As Integer, db As Interfaces.IDb) As LocationInfo2
    Dim info As New LocationInfo2
    Try

      ' Name, Router, RouterPort and the Last_ fields are qualified with the locations table. The
      ' LEFT JOIN keeps a location even when no Routers row matches.
      Dim sSQL As String = "SELECT `ClientID`, `locations`.`Name`, `Address`, `Address2`, `City`, " &
        "`State`, `Zip`, `Phone`, `Country`, `Fax`, `ContactID`, `PasswordID`, `Comments`, " &
        "locations.`Router`, locations.`RouterPort`, locations.`Last_Date`, locations.`Last_User`, `Data1`, `Data2` " &
        "FROM `locations` LEFT JOIN `Routers` ON Locations.`Router` = Routers.`Routerid` " &
        "WHERE `LocationID` = " & ID


      Using dTable As DataSet = db.ExecuteDataSet(sSQL, False)

            If Not dTable Is Nothing AndAlso dTable.Tables.Count > 0 AndAlso dTable.Tables(0).Rows.Count > 0 Then
                ' Each row overwrites the same info, so if several rows come back the last one's
                ' values remain.
                For Each DR As DataRow In dTable.Tables(0).Rows()
                    ' If appear not to have problems, then do the assignments
                    info.LocationID = ID
                    info.ClientID = CType(DR.Item("ClientID"), Integer)
                    If Not DR.IsNull("Name") Then
                        info.Name = DR.Item("Name").ToString
                    End If
                    If Not DR.IsNull("Address") Then
                        info.Address = DR.Item("Address").ToString
                    End If
                    If Not DR.IsNull("Address2") Then
                        info.Address2 = DR.Item("Address2").ToString
                    End If
                    If Not DR.IsNull("City") Then
                        info.City = DR.Item("City").ToString
                    End If
                    If Not DR.IsNull("State") Then
                        info.State = DR.Item("State").ToString
                    End If
                    If Not DR.IsNull("Zip") Then
                        info.Zipcode = DR.Item("Zip").ToString
                    End If
                    If Not DR.IsNull("Phone") Then
                        info.Phone = DR.Item("Phone").ToString
                    End If
                    If Not DR.IsNull("Country") Then
                        info.Country = DR.Item("Country").ToString
                    End If
                    If Not DR.IsNull("Fax") Then
                        info.Fax = DR.Item("Fax").ToString
                    End If
                    If Not DR.IsNull("ContactID") Then
                        info.ContactID = CType(DR.Item("ContactID"), Integer)
                    End If
                    If Not DR.IsNull("PasswordID") Then
                        info.PasswordID = CType(DR.Item("PasswordID"), Integer)
                    End If
                    If Not DR.IsNull("Comments") Then
                        info.Comments = DR.Item("Comments").ToString
                    End If
                    If Not DR.IsNull("Router") Then
                        ' Router is stored as text, although it is the key joined to
                        ' Routers.Routerid.
                        info.Router = DR.Item("Router").ToString
                    End If
                    If Not DR.IsNull("RouterPort") Then
                        info.RouterPort = CType(DR.Item("RouterPort"), Integer)
                    End If
                    Try
                        ' Without an '@', Last_User is left unset and Last_Date is still assigned.
                        Dim atPos As Integer = DR.Item("Last_User").ToString.IndexOf("@"c)
                        ' Example: "jdoe@host" gives atPos 4 and Last_User "jdoe".
                        If atPos >= 0 Then
                            info.Last_User = DR.Item("Last_User").ToString.Substring(0, atPos)
                        End If
                        ' A Last_Date that cannot be converted is logged by the inner Catch and
                        ' does not stop Data1 and Data2 from being read.
                        info.Last_Date = DR.Item("Last_Date")
                    Catch ex As Exception
                        LogEvent(String.Format("Error getting Last_User or Last_Date in GetLocationInfo: {0}", ex.Message))
                    End Try
                    ' Data1 and Data2 sit outside the inner Try. A null or non-numeric value here
                    ' goes to the outer Catch, which logs it and returns the object as filled so
                    ' far.
                    info.Data1 = CType(DR.Item("Data1"), Integer)
                    info.Data2 = CType(DR.Item("Data2"), Integer)
                Next
            Else
                LogEvent("Plugin Load location Not Found: " & ID)
            End If
        End Using
    Catch ex As Exception
      LogEvent("Plugin error Load Location Into Plugin " & ex.Message)
    End Try
    Return info
  End Function
End Module
