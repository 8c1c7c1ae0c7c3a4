' Builds a KML map of every client location the current user may see, with each placemark's icon
' chosen by the client's health score, and opens it in the desktop globe viewer. PlotEntireNetwork
' checks permissions, writes a header with ten icon styles, and queries locations with their
' computer counts. For each location it runs a second query for that location's computers and
' writes a Placemark with an HTML description. The file is written to NetworkMap.KML in the temp
' folder and opened through the viewer's COM object, with launching its executable as the
' fallback. An error in a single placemark or computer row is swallowed so that the rest of the
' map is still written. System.Web supplies the HttpUtility encoding used throughout.
Imports System.Web

Module modGoogleEarth

    Public Sub PlotEntireNetwork()
        Try
            ' The map is refused only when the user lacks the ETCPermissions system access and the
            ' RemoveNetworkMap setting is true; that setting defaults to "True", so such users are
            ' blocked unless it is set to false.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ETCPermissions) = False Then
                If CBool(objConfig.Prop("RemoveNetworkMap", "True")) = True Then
                    Exit Sub
                End If
            End If
            ' Passing False for append overwrites the map from the previous run.
            Dim kFile As New System.IO.StreamWriter(System.Environment.ExpandEnvironmentVariables("%temp%\NetworkMap.KML"), False)
            kFile.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
            kFile.WriteLine("<kml xmlns=""http://www.opengis.net/kml/2.2"">")
            kFile.WriteLine("<Document>")
            kFile.WriteLine("<Name>EvvaLin MSP</Name>")
            kFile.WriteLine("<open>1</open>")
            kFile.WriteLine("<Style id=""Client_10""><IconStyle><Icon><href>http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_10.png</href></Icon></IconStyle></Style>")
            kFile.WriteLine("<Style id=""Client_20""><IconStyle><Icon><href>http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_20.png</href></Icon></IconStyle></Style>")
            kFile.WriteLine("<Style id=""Client_30""><IconStyle><Icon><href>http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_30.png</href></Icon></IconStyle></Style>")
            kFile.WriteLine("<Style id=""Client_40""><IconStyle><Icon><href>http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_40.png</href></Icon></IconStyle></Style>")
            kFile.WriteLine("<Style id=""Client_50""><IconStyle><Icon><href>http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_50.png</href></Icon></IconStyle></Style>")
            kFile.WriteLine("<Style id=""Client_60""><IconStyle><Icon><href>http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_60.png</href></Icon></IconStyle></Style>")
            kFile.WriteLine("<Style id=""Client_70""><IconStyle><Icon><href>http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_70.png</href></Icon></IconStyle></Style>")
            kFile.WriteLine("<Style id=""Client_80""><IconStyle><Icon><href>http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_80.png</href></Icon></IconStyle></Style>")
            kFile.WriteLine("<Style id=""Client_90""><IconStyle><Icon><href>http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_90.png</href></Icon></IconStyle></Style>")
            kFile.WriteLine("<Style id=""Client_100""><IconStyle><Icon><href>http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_100.png</href></Icon></IconStyle></Style>")
            kFile.WriteLine("<Folder>")
            kFile.WriteLine("<name>EvvaLin MSP Client Map</name>")
            kFile.WriteLine("<open>1</open>")
            kFile.WriteLine("<description>Display all of your clients locations on the Map with status.</description>")
            ' One row per location of the clients linked to the current user through usersec, with
            ' computer totals split into servers and workstations by whether OS contains "server",
            ' and ActiveComputers counting computers whose last contact is within the past day.
            ' IFNULL turns a missing count into 0.
            Dim rData As DataSet = objdbfrm.ExecuteDataTable("SELECT Locations.LocationID,Locations.Name,Clients.Company,Locations.Address,Locations.City,Locations.State,Locations.Zip,Clients.Score,Locations.Country,Locations.Phone,IFNULL((SELECT COUNT(*) FROM Computers WHERE LocationID=Locations.LocationID),0) AS TotalComputers,IFNULL((SELECT COUNT(*) FROM Computers WHERE OS LIKE '%server%' AND LocationID=Locations.LocationID),0) AS Servers,IFNULL((SELECT COUNT(*) FROM Computers WHERE NOT OS LIKE '%server%' AND LocationID=Locations.LocationID),0) AS WorkStations,IFNULL((SELECT COUNT(*) FROM Computers WHERE Lastcontact>DATE_ADD(NOW(),INTERVAL -1 DAY) AND LocationID=Locations.LocationID),0) AS ActiveComputers FROM ((Locations JOIN Clients USING (ClientID)) JOIN usersec ON usersec.clientid=Clients.ClientID AND UserSec.UserID=" & CStr(g_Permissions.User.UserID) & ") GROUP BY Locations.LocationID;")
            If Not rData Is Nothing Then
                If rData.Tables(0).Rows.Count > 0 Then
                    For Each mData As DataRow In rData.Tables(0).Rows

                        Try
                            kFile.WriteLine("<Placemark>")
                            Dim name As String = ""
                            ' The placemark title is "Company - Location name".
                            name = "" & mData("Company").ToString & " - " & mData("Name").ToString
                            kFile.WriteLine("<name>" & HttpUtility.HtmlEncode(name) & "</name>")
                            ' The snippet is the short text under the title in the viewer's list;
                            ' it is encoded so that its "<br>" and any special characters in the
                            ' values stay valid inside the XML.
                            kFile.WriteLine("<Snippet>" & HttpUtility.HtmlEncode("Health Score: " & mData("Score").ToString & "%<br>Total Computers: " & mData("TotalComputers").ToString & "") & "</Snippet>")
                            Dim description As String = ""
                            ' The style is the highest band whose threshold the score exceeds: 85
                            ' is above 79 but not 89, so it gets Client_80. 100 and above give
                            ' Client_100, and anything from 0 to 19 ends at Client_10. The same
                            ' icon is also placed at the start of the description.
                            If CInt(mData("Score")) > 99 Then
                                kFile.WriteLine("<styleUrl>#Client_100</styleUrl>")
                                description = description & "<img src='http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_100.png' align=left>"
                            ElseIf CInt(mData("Score")) > 89 Then
                                kFile.WriteLine("<styleUrl>#Client_90</styleUrl>")
                                description = description & "<img src='http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_90.png' align=left>"
                            ElseIf CInt(mData("Score")) > 79 Then
                                kFile.WriteLine("<styleUrl>#Client_80</styleUrl>")
                                description = description & "<img src='http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_80.png' align=left>"
                            ElseIf CInt(mData("Score")) > 69 Then
                                kFile.WriteLine("<styleUrl>#Client_70</styleUrl>")
                                description = description & "<img src='http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_70.png' align=left>"
                            ElseIf CInt(mData("Score")) > 59 Then
                                kFile.WriteLine("<styleUrl>#Client_60</styleUrl>")
                                description = description & "<img src='http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_60.png' align=left>"
                            ElseIf CInt(mData("Score")) > 49 Then
                                kFile.WriteLine("<styleUrl>#Client_50</styleUrl>")
                                description = description & "<img src='http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_50.png' align=left>"
                            ElseIf CInt(mData("Score")) > 39 Then
                                kFile.WriteLine("<styleUrl>#Client_40</styleUrl>")
                                description = description & "<img src='http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_40.png' align=left>"
                            ElseIf CInt(mData("Score")) > 29 Then
                                kFile.WriteLine("<styleUrl>#Client_30</styleUrl>")
                                description = description & "<img src='http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_30.png' align=left>"
                            ElseIf CInt(mData("Score")) > 19 Then
                                kFile.WriteLine("<styleUrl>#Client_20</styleUrl>")
                                description = description & "<img src='http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_20.png' align=left>"
                            ElseIf CInt(mData("Score")) > 9 Then
                                kFile.WriteLine("<styleUrl>#Client_10</styleUrl>")
                                description = description & "<img src='http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_10.png' align=left>"
                            Else
                                ' Scores of 9 and below, including negative ones, share the lowest
                                ' icon because there is no separate style for them.
                                kFile.WriteLine("<styleUrl>#Client_10</styleUrl>")
                                description = description & "<img src='http://" & objConfig.ServerName.Replace("http://", "").Replace("https://", "") & "/Evvalin/Images/Client_10.png' align=left>"
                            End If
                            description = description & "<br>Health Score: " & mData("Score").ToString & "%<br><br>"
                            description = description & "Total Computers: " & mData("TotalComputers").ToString & "<br>"
                            description = description & "Servers: " & mData("Servers").ToString & "<br>"
                            description = description & "WorkStations: " & mData("WorkStations").ToString & "<br>"
                            description = description & "Online Agents: " & mData("ActiveComputers").ToString & "<br>"
                            description = description & "<br>"
                            ' The computer list below sits in a fixed-width block so that long
                            ' lines wrap in the viewer's popup.
                            description = description & "<div style='width:450;'>"

                            ' The second query lists only the computers at this location that the
                            ' current user is linked to through UserSec, so it can list fewer
                            ' computers than the counts in the first query.
                            Dim pData As DataSet = objdbfrm.ExecuteDataTable("select Computers.ComputerID,Name,Username,OS From Computers Join UserSec ON UserSec.ComputerID=Computers.ComputerID AND UserSec.UserID=" & CStr(g_Permissions.User.UserID) & " Where LocationID=" & mData("LocationID").ToString)
                            If Not pData Is Nothing Then
                                If pData.Tables(0).Rows.Count > 0 Then
                                    For Each pDat As DataRow In pData.Tables(0).Rows
                                        Try
                                            ' Each computer becomes a link using the custom open
                                            ' scheme with its ComputerID, followed by the username
                                            ' up to its first comma and the OS name with
                                            ' "Microsoft" and the registered sign removed. For
                                            ' example, a username of "abc,def" shows as "abc", and
                                            ' "Microsoft Windows Server" shows as " Windows
                                            ' Server". A bad row is skipped on its own.
                                            description = description & "<A HREF='Evvalin:open?computerid=" & pDat("ComputerID").ToString & "' >" & pDat("Name").ToString & "</a>&nbsp;" & pDat("Username").ToString.Substring(0, CInt(IIf(pDat("Username").ToString.Contains(","), pDat("Username").ToString.IndexOf(","), pDat("Username").ToString.Length))) & "&nbsp;-&nbsp;" & pDat("OS").ToString.Replace("Microsoft", "").Replace("®", "") & "<br>"
                                        Catch ex As Exception

                                        End Try
                                    Next
                                End If
                            End If
                            Try
                                ' pData may be Nothing here; the surrounding Try turns that call
                                ' into a no-op.
                                pData.Dispose()
                            Catch

                            End Try
                            description = description & "</div>"

                            ' A second custom-scheme link opens the location by its LocationID.
                            description = description & "<br><a href='evvalin:open?LocationID=" & mData("LocationID").ToString & "'>Location Address</a>:"

                            ' The whole HTML description is encoded, so its markup arrives as the
                            ' text of the description element and cannot break the surrounding
                            ' KML.
                            kFile.WriteLine("<description>" & HttpUtility.HtmlEncode(description) & "</description>")
                            ' The address is written as "Address,City,State Zip,Country" for the
                            ' viewer to place the pin by geocoding, since no coordinates are
                            ' written.
                            kFile.WriteLine("<address>" & HttpUtility.HtmlEncode(mData("Address").ToString & "," & mData("City").ToString & "," & mData("State").ToString & " " & mData("Zip").ToString & "," & mData("Country").ToString) & "</address>")
                            kFile.WriteLine("</Placemark>")
                        Catch ex As Exception

                        End Try
                    Next
                End If
            End If
            Try
                rData.Dispose()
            Catch

            End Try

            ' The closing tags are written after all placemarks, and the writer is closed before
            ' the viewer is started, so the viewer reads a complete file.
            kFile.WriteLine("</Folder>")
            kFile.WriteLine("</Document>")
            kFile.WriteLine("</kml>")
            kFile.Close()
            kFile.Dispose()
            kFile = Nothing

            Try
                Dim poObj As Object = CreateObject("GoogleEarth.ApplicationGE")
                ' Polls the COM object until it reports it is ready, because OpenKmlFile is only
                ' called once the viewer has finished starting.
                Do Until CBool(poObj.IsInitialized)
                Loop
                poObj.OpenKmlFile(System.Environment.ExpandEnvironmentVariables("%Temp%\NetworkMap.KML"), 1)
                poObj = Nothing
            Catch ex As Exception
                Try
                    ' If the COM object cannot be created or used, the viewer's executable is
                    ' launched from its default install folder under Program Files with the map
                    ' path as its argument.
                    Call Shell(System.Environment.ExpandEnvironmentVariables("%ProgramFiles%\Google\Google Earth\client\googleearth.exe %Temp%\NetworkMap.KML"), AppWinStyle.NormalFocus)
                Catch exSh As Exception
                    ' The message shows the error from the COM attempt, not the one from the
                    ' launch.
                    MsgBox("The Latest Version of Google Earth needs to be Installed for this to function. Error: " & ex.Message, MsgBoxStyle.OkOnly, "Google Earth")
                End Try
            End Try

        Catch ex As Exception
            ' Any failure before the viewer is reached, such as writing the file or running the
            ' first query, ends here with a generic message.
            MsgBox("An Error occurred Generating the Network Map.", MsgBoxStyle.OkOnly, "EvvaLin")
        End Try
    End Sub

End Module
