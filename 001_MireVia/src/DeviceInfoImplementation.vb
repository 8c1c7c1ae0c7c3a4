''' <summary>
''' Loads one network device row by ID into a DeviceInfo. Each column is copied only when it is not
''' null, so missing values keep the DeviceInfo defaults. A missing row is logged and the default
''' object is returned. There is no Try here, so database or conversion errors reach the caller
''' after the Using has disposed the DataSet.
''' </summary>
Public Module DeviceInfoImplementation
    Public Function GetDeviceInfo(ByVal ID As Integer, ByVal db As Interfaces.IDb) As EvvaLin.Interfaces.DeviceInfo
        Dim info As New EvvaLin.Interfaces.DeviceInfo
        ' The query selects every column, so the reads below go by column name and do not depend
        ' on column order.
        Using dTable As DataSet = db.ExecuteDataSet("select * from NetworkDevices Where DeviceID=" & ID, False)

            If Not dTable Is Nothing AndAlso dTable.Tables.Count > 0 AndAlso dTable.Tables(0).Rows.Count > 0 Then
                For Each DR As DataRow In dTable.Tables(0).Rows()
                    ' If appear not to have problems, then do the assignments
                    info.ID = ID
                    If Not DR.IsNull("Name") Then
                        info.Name = DR.Item("Name").ToString
                    End If
                    If Not DR.IsNull("SNMPComm") Then
                        info.Community = DR.Item("SNMPComm").ToString
                    End If
                    If Not DR.IsNull("DeviceType") Then
                        ' DeviceType and SNMP go through CType, so a stored value that cannot
                        ' convert raises an error instead of being skipped.
                        info.DeviceType = CType(DR.Item("DeviceType"), Integer)
                    End If
                    If Not DR.IsNull("AssetDate") Then
                        info.AssetDate = CType(DR.Item("AssetDate"), Date)
                    End If
                    If Not DR.IsNull("IPAddress") Then
                        info.IP = DR.Item("IPAddress").ToString
                    End If
                    If Not DR.IsNull("SNMP") Then
                        info.SNMP = CType(DR.Item("SNMP"), Boolean)
                    End If
                    If Not DR.IsNull("MAC") Then
                        info.MAC = DR.Item("MAC").ToString
                    End If
                    If Not DR.IsNull("OS") Then
                        info.OS = DR.Item("OS").ToString
                    End If
                Next
            Else
                LogEvent("Plugin error Load Device Not Found: " & ID)
            End If

        End Using
        Return info
    End Function

End Module
