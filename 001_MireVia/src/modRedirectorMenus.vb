''' <summary>
''' The redirectors (redirectors table: remote tools run through a tunnel) offered on computers
''' and network devices, and their menu entries.
''' </summary>
Module modRedirectorMenus
    ''' <summary>Redirectors for computers: RedirectorID, name.</summary>
    Public RedirectorAgent As DataTable
    ''' <summary>"Redirectors" menu of network devices (entry Tag = RedirectorID).</summary>
    Public RedirectorDevice As MenuItem

    ''' <summary>
    ''' Reads the redirector definitions again.
    ''' </summary>
    Public Sub InitRedirectors()
        Using ds As DataSet = objdbfrm.ExecuteDataTable("SELECT RedirectorID, name, Computer, Device FROM redirectors ORDER BY name")
            Dim agent As New DataTable("RedirectorAgent")
            agent.Columns.Add("RedirectorID", GetType(Integer))
            agent.Columns.Add("Name", GetType(String))
            Dim device As New MenuItem("Redirectors")
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    If dr("Computer").ToString() = "1" Then agent.Rows.Add(CInt(dr("RedirectorID")), dr("name").ToString())
                    If dr("Device").ToString() = "1" Then device.MenuItems.Add(New TaggedMenuItem(dr("name").ToString(), AddressOf startRedirector, CInt(dr("RedirectorID"))))
                Next
            End If
            RedirectorAgent = agent
            device.Enabled = device.MenuItems.Count > 0
            RedirectorDevice = device
        End Using
    End Sub

    ''' <summary>
    ''' "Redirectors" menu of a computer: first the default (Tag 0, the global redirector) and Tunnel
    ''' Only (Tag -1, Clear Failed, as the WPF menu names it), the two entries the computer window's
    ''' SetDefaultRemote checks first, then one entry per computer redirector (Tag = RedirectorID, as
    ''' SetDefaultRemote and the context menus read it). The menu and its entries are
    ''' TaggedMenuItems, as SetDefaultRemote reads them (also in the clone it checks).
    ''' </summary>
    Public Function GetAgentRedirectorMenus(computerId As Integer) As MenuItem
        If RedirectorAgent Is Nothing Then InitRedirectors()
        Dim menu As New TaggedMenuItem("Redirectors", Nothing)
        menu.MenuItems.Add(New TaggedMenuItem("Default", AddressOf startRedirector, 0))
        menu.MenuItems.Add(New TaggedMenuItem(EvvaLin.Interfaces.Localization.FormLocalizer.GetString("ContextMenu.TunnelOnly"), AddressOf startRedirector, -1))
        For Each dr As DataRow In RedirectorAgent.Rows
            menu.MenuItems.Add(New TaggedMenuItem(dr("Name").ToString(), AddressOf startRedirector, CInt(dr("RedirectorID"))))
        Next
        Return menu
    End Function

    ''' <summary>
    ''' Runs the redirector of a menu entry (Tag = RedirectorID) on the computer of the window that
    ''' shows the menu (the computer window, or a tunnel panel's label tagged with the computer), else
    ''' on the computer selected in the main tree.
    ''' </summary>
    Public Sub startRedirector(sender As Object, e As EventArgs)
        Dim item As MenuItem = TryCast(sender, MenuItem)
        If item Is Nothing OrElse item.Tag Is Nothing Then Return
        Dim redirectorId As Integer = CInt(Val(item.Tag))
        Dim source As Control = If(item.GetContextMenu() IsNot Nothing, item.GetContextMenu().SourceControl, Nothing)
        Dim computerId As Integer = 0
        If source IsNot Nothing AndAlso TypeOf source.FindForm() Is frmOutput Then
            computerId = DirectCast(source.FindForm(), frmOutput).ComputerID
        ElseIf source IsNot Nothing AndAlso IsNumeric(source.Tag) Then
            computerId = CInt(source.Tag)
        ElseIf objFrmMain IsNot Nothing AndAlso objFrmMain.treeMain.SelectedNode IsNot Nothing Then
            computerId = CInt(Val(objFrmMain.treeMain.SelectedNode.Tag))
        End If
        If computerId = 0 Then Return
        RunAgentRedirector(redirectorId, computerId)
    End Sub

    ''' <summary>
    ''' Runs a computer redirector entry on a computer. Tag 0 and -1 are read as RunRedirectorCommand
    ''' reads them: 0 the global redirector of the cached config, -1 Clear Failed (Tunnel Only).
    ''' </summary>
    Public Sub RunAgentRedirector(redirectorId As Integer, computerId As Integer)
        If redirectorId = -1 Then
            ' A computer with a tunnel gets a new one; any other is told to clear its failed tunnel flags
            If modTunnels.TunnelComputers.Contains(computerId) Then
                modTunnels.StartTunnel(computerId, False)
            Else
                sendCommand(computerId, modEnums.RemoteCommandIDs.TunnelControl, "1|1", -1, False, 0, "", False, False, False, 0, 0, "", "", 0)
                MessageBox.Show("The agent has been told to clear its failed tunnel flags, when this command completes the Tunnel Only option will be available.", "Clear Failed Initiated", MessageBoxButtons.OK)
            End If
            Return
        End If
        If redirectorId = 0 AndAlso objCache.RSCCConfig IsNot Nothing AndAlso objCache.RSCCConfig.Tables(0).Rows.Count > 0 Then
            redirectorId = CInt(objCache.RSCCConfig.Tables(0).Rows(0)("GlobalRedirector"))
            If redirectorId <= 0 Then
                ' No global redirector: LabVNC (8) when it is installed
                If "0".Equals(objdbCMD.GetValue("SELECT COUNT(*) FROM redirectors WHERE `name` = 'LabVNC';", "0", False)) Then
                    LogEvent("StartRedirector Error: No valid redirector found.")
                    Return
                End If
                redirectorId = 8
            End If
        End If
        Dim result As String = modTunnels.RunRedirector(redirectorId, computerId, "", 0, computerId)
        If Not String.IsNullOrEmpty(result) Then LogEvent("Redirector " & redirectorId & " on computer " & computerId & ": " & result)
    End Sub
End Module
