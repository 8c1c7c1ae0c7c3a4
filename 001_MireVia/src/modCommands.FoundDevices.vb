''' <summary>
''' Menu of a found (unknown) network address in the tree: add it as a network device of its
''' location, or take it off the list.
''' </summary>
Partial Module modCommands

    ''' <summary>
    ''' Tag = {"Add" or "Remove", node}; the node's Tag is "IP|LocationId|LastUpdate".
    ''' </summary>
    Public Sub NetworkFoundDeviceMenuItems_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim args As Object() = TryCast(CType(sender, MenuItem).Tag, Object())
        If args Is Nothing OrElse args.Length < 2 Then Exit Sub
        Dim node As TreeNode = TryCast(args(1), TreeNode)
        If node Is Nothing OrElse node.Tag Is Nothing Then Exit Sub
        Dim parts As String() = node.Tag.ToString().Split("|"c)
        If parts.Length < 2 Then Exit Sub
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@ip", parts(0)))
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@loc", parts(1)))
        If args(0).ToString() = "Add" Then
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DeviceCreate) Then
                MessageBox.Show("Access denied.", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            query.Query = "INSERT INTO networkdevices (Name, IPAddress, LocationID) VALUES (@ip, @ip, @loc)"
            If Not objdbfrm.ParameterizedNonQuery(query) Then Exit Sub
        End If
        query.Query = "DELETE FROM founddevice WHERE IpAddress=@ip AND LocationId=@loc"
        If objdbfrm.ParameterizedNonQuery(query) Then node.Remove()
        If args(0).ToString() = "Add" Then FullTreeRefresh()
    End Sub

End Module
