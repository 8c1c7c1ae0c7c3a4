' Maps a random router port to this machine for the current user and stores the external host and
' port on objConfig. A saved non-zero port in settings is reused instead, and any exception leaves
' UPNPPort empty.
Imports System
Imports System.Collections

Module modUPNP

    Public UPNP As clsUPNP

    Sub StartUPNP()
        Try
            ' Runs only while no port is set, so calling again keeps the existing mapping.
            If objConfig.UPNPPort = "" Then
                If My.MySettings.Default.UPNPPort = 0 Then
                    UPNP = New clsUPNP(objConfig.RouterIP)
                    Dim ports As ArrayList = UPNP.GetPorts(True)
                    ' Nothing here means the router's mappings could not be listed, so the client
                    ' is dropped and the port is left empty.
                    If ports Is Nothing Then
                        UPNP = Nothing
                        objConfig.UPNPPort = ""
                        Exit Sub
                    End If
                    Dim inuse As Boolean = False
                    Do
                        inuse = False
                        ' Gives 8000 to 15999, e.g. 0.5 gives 12000, and repeats until no existing
                        ' mapping uses it.
                        objConfig.UPNPPort = CStr(Int(Rnd(1) * 8000 + 8000))

                        For Each port As UPNPPortMapping In ports
                            If port.ExternalPort = objConfig.UPNPPort Then
                                inuse = True
                                Exit For
                            End If
                        Next
                    Loop While inuse

                    UPNP.AddPort("EvvaLin User " & CStr(modMain.g_Permissions.User.UserID), "TCP", objConfig.UPNPPort, objConfig.Prop("LOCALREDIRPORT", "7770"), objConfig.IP)

                    objConfig.UPNPHost = UPNP.GetExternalIP
                Else
                    objConfig.UPNPHost = My.MySettings.Default.UPNPAddress
                    objConfig.UPNPPort = My.MySettings.Default.UPNPPort.ToString()
                End If
            End If
        Catch ex As Exception
            objConfig.UPNPPort = ""
        End Try
    End Sub

End Module
