Imports EvvaLin.Interfaces
Imports EvvaLin.Data.Access.ParameterizedQuery
''' <summary>
''' Maps one Computers row onto a ComputerInfo; only the columns copied below are used from the
''' wide select list.
''' </summary>
Public Module ComputerInfoImplementation
    ''' <summary>
    ''' Never returns Nothing: a missing row or a thrown error still returns CI, with unread
    ''' fields at their defaults and the cause written by LogEvent.
    ''' </summary>
    Friend Function GetComputerInfo(ByVal ID As Integer, ByVal db As IDb) As ComputerInfo
        Dim CI As New ComputerInfo()
        Try
            Using DS As DataSet = db.ExecuteDataSet("select  `ComputerID`, `ClientID`, `LocationID`, `Name`, `Domain`, `Username`, `PCDate`, `TimeZone`, `OS`, `WinDir`, `Version`, `BiosName`, `BiosVer`, `BiosMFG`, `BiosFlash`, `USB`, `Tape`, `Sound`, `SCSI`, `Serial`, `Parallel`, `IRQ`, `DMA`, `Address`, `Ports`, `Comment`, `Permissions`, `ServiceVersion`, `LastContact`, `Password`, `Memory`, `Video`, `Processors`, `Nic`, `DNSInfo`, `LastInventory`, `CPUUsage`, `TotalMemory`, `MemoryAvail`, `LocalAddress`, `RouterAddress`, `flags`, `Modems`, `DistributedApps`, `Shares`, `BrowseList`, `VirusScanner`, `VirusDefs`, `VirusAP`, `WindowsUpdate`, `AssetTag`, `UserAccounts`, `Licenses`, `LicensesInUse`, `ContactID`, `UpTime`, `DataIn`, `DataOut`, `UPS`, `Tweaks`, `tempfiles`, `Assetdate`, `MAC`, `DateAdded`, `bandwidth`  from Computers Where ComputerID=" & ID, False)
                If DS IsNot Nothing AndAlso DS.Tables.Count > 0 AndAlso DS.Tables(0).Rows.Count > 0 Then
                    ' Each row overwrites the same CI, so if more than one row came back the
                    ' last one's values are kept.
                    For Each row As DataRow In DS.Tables(0).Rows

                        ' ComputerID comes from the argument, not the row.
                        CI.ComputerID = ID
                        ' ClientID has no null check, so a NULL value makes CInt throw and the
                        ' load ends in the Catch with only ComputerID set.
                        CI.ClientID = CInt(row("ClientID"))
                        If Not row.IsNull("Name") Then
                            CI.Name = row("Name").ToString()
                        End If
                        ' AssetDate, Windir and Flags differ in case from the select list;
                        ' DataRow name lookup falls back to a case-insensitive match, so they
                        ' still resolve.
                        If Not row.IsNull("AssetDate") Then
                            CI.AssetDate = CDate(row("AssetDate"))
                        End If
                        If Not row.IsNull("AssetTag") Then
                            CI.AssetTag = row("AssetTag").ToString()
                        End If
                        If Not row.IsNull("ContactID") Then
                            CI.ContactID = CInt(row("ContactID"))
                        End If
                        If Not row.IsNull("Comment") Then
                            CI.Comment = row("Comment").ToString()
                        End If
                        If Not row.IsNull("LastContact") Then
                            CI.LastContact = CDate(row("LastContact"))
                        End If
                        If Not row.IsNull("LocationID") Then
                            CI.LocationID = CInt(row("LocationID"))
                        End If

                        If Not row.IsNull("MAC") Then
                            CI.MAC = row("MAC").ToString()
                        End If
                        If Not row.IsNull("OS") Then
                            CI.OS = row("OS").ToString()
                        End If
                        If Not row.IsNull("Domain") Then
                            CI.Domain = row("Domain").ToString()
                        End If
                        If Not row.IsNull("Username") Then
                            CI.Username = row("Username").ToString()
                        End If
                        If Not row.IsNull("Windir") Then
                            CI.Windir = row("Windir").ToString()
                        End If
                        If Not row.IsNull("BiosFlash") Then
                            CI.BiosFlash = row("BiosFlash").ToString()
                        End If
                        If Not row.IsNull("DistributedApps") Then
                            ' The DistributedApps column is stored in the Tools property.
                            CI.Tools = row("DistributedApps").ToString()
                        End If
                        If Not row.IsNull("VirusScanner") Then
                            CI.VirusScanner = row("VirusScanner").ToString()
                        End If
                        If Not row.IsNull("Flags") Then
                            CI.Flags = CInt(row("Flags"))
                        End If

                    Next row
                Else
                    ' An empty result is only logged; the caller receives a ComputerInfo with
                    ' its defaults.
                    LogEvent("Plugin Load Computer Not Found: " & ID)
                End If
            End Using
        Catch ex As Exception
            LogEvent("Plugin error Load Computer Into Plugin " & ex.Message)
        End Try
        Return CI
    End Function


End Module
