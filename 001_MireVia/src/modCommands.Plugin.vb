''' <summary>
''' The click of a menu entry a plug-in added (ICustomMenu): the entry's text carries the plug-in's
''' MenuGUID after a null character.
''' </summary>
Partial Module modCommands

    ''' <summary>
    ''' Hands the clicked plug-in menu entry to its plug-in, once per target: the target id (the
    ''' computer, client, location, group, search or contact the menu was opened on) and the menu
    ''' location. e is either the menu's EventArgs (targets then come from GetCommandLocation) or
    ''' a ready EvvaLinCommandArgs.
    ''' </summary>
    Friend Sub SendCustomPluginCommand(ByVal sender As Object, ByVal e As Object)
        Try
            Dim item As MenuItem = TryCast(sender, MenuItem)
            If item Is Nothing OrElse item.Text.IndexOf(vbNullChar) < 0 Then Return
            Dim menuGuid As String = item.Text.Substring(item.Text.IndexOf(vbNullChar) + 1)
            If objPlugin Is Nothing OrElse objPlugin.CustomMenuPlugin Is Nothing OrElse Not objPlugin.CustomMenuPlugin.ContainsKey(menuGuid) Then
                LogEvent("Plugin menu " & menuGuid & " is not loaded.")
                Return
            End If
            Dim customMenu As EvvaLin.Interfaces.ICustomMenu = CType(objPlugin.CustomMenuPlugin(menuGuid), EvvaLin.Interfaces.ICustomMenu)

            Dim targets As EvvaLinCommandArgs()
            If TypeOf e Is EvvaLinCommandArgs Then
                targets = {DirectCast(e, EvvaLinCommandArgs)}
            Else
                targets = GetCommandLocation(sender, TryCast(e, EventArgs))
            End If
            If targets Is Nothing Then Return

            For Each target As EvvaLinCommandArgs In targets
                If target Is Nothing Then Continue For
                Dim id As Integer = PluginTargetId(target, customMenu.MenuLocation)
                ' The plug-in decides per target whether the entry applies to it.
                If Not customMenu.ShowMenu(id, g_Permissions.UserPermissionLow, SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses)) Then Continue For
                ' Late bound: the action member belongs to the plug-in's menu class.
                CObj(customMenu).MenuAction(customMenu.MenuLocation, id)
            Next
        Catch ex As Exception
            g_Logger.LogEventHandler("SendCustomPluginCommand", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The id of what a plug-in menu at location acts on.
    ''' </summary>
    Private Function PluginTargetId(ByVal target As EvvaLinCommandArgs, ByVal location As EvvaLin.Interfaces.MenuLocations) As Integer
        Select Case location
            Case EvvaLin.Interfaces.MenuLocations.Client
                Return If(target.ClientID > 0, target.ClientID, target.computerID)
            Case EvvaLin.Interfaces.MenuLocations.Location
                Return If(target.LocationID > 0, target.LocationID, target.computerID)
            Case EvvaLin.Interfaces.MenuLocations.Contact
                Return If(target.ContactID > 0, target.ContactID, target.computerID)
            Case EvvaLin.Interfaces.MenuLocations.Search
                Return If(target.SearchID > 0, target.SearchID, target.computerID)
            Case EvvaLin.Interfaces.MenuLocations.mlCommandsMenu_under_Groups
                Return If(target.GroupID > 0, target.GroupID, target.computerID)
            Case Else
                Return target.computerID
        End Select
    End Function

End Module
