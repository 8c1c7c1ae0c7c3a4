Imports EvvaLin.Interfaces

''' <summary>
''' Members of the client window that its code calls: the permission
''' check boxes of a user class, and deleting a project.
''' </summary>
Partial Public Class frmClients

    ''' <summary>
    ''' The permission bits of the check boxes inside the box: each check box's Tag is its bit
    ''' number, a checked box sets that bit.
    ''' </summary>
    Private Function GetPermissions(ByVal container As Control) As Long
        Dim value As Long = 0
        For Each ctl As Control In container.Controls
            Dim chk As CheckBox = TryCast(ctl, CheckBox)
            If chk IsNot Nothing AndAlso chk.Tag IsNot Nothing AndAlso IsNumeric(chk.Tag) Then
                If chk.Checked Then value = value Or (1L << CInt(chk.Tag))
            ElseIf ctl.HasChildren Then
                value = value Or GetPermissions(ctl)
            End If
        Next
        Return value
    End Function

    ''' <summary>
    ''' Checks the check boxes inside the box whose bit (Tag) is set in the value.
    ''' </summary>
    Private Sub SetPermissions(ByVal value As Long, ByVal container As Control)
        For Each ctl As Control In container.Controls
            Dim chk As CheckBox = TryCast(ctl, CheckBox)
            If chk IsNot Nothing AndAlso chk.Tag IsNot Nothing AndAlso IsNumeric(chk.Tag) Then
                chk.Checked = (value And (1L << CInt(chk.Tag))) <> 0
            ElseIf ctl.HasChildren Then
                SetPermissions(value, ctl)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes a project of the client, after asking; its tickets and time slips stay and lose
    ''' the project.
    ''' </summary>
    Private Sub DeleteProject(ByVal projectID As String, ByVal clientID As Integer)
        If Not IsNumeric(projectID) Then Exit Sub
        If MsgBox("Delete this project?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        Dim query As New ParameterizedQuery With {.Query = "DELETE FROM projects WHERE ProjectID=@project AND ClientID=@client"}
        query.Parameters.Add(New QueryParameter("@project", CInt(projectID).ToString()))
        query.Parameters.Add(New QueryParameter("@client", clientID.ToString()))
        If objDB.ParameterizedNonQuery(query) Then
            For Each table As String In {"tickets", "timeslips"}
                Dim detach As New ParameterizedQuery With {.Query = "UPDATE " & table & " SET ProjectID=0 WHERE ProjectID=@project"}
                detach.Parameters.Add(New QueryParameter("@project", CInt(projectID).ToString()))
                objDB.ParameterizedNonQuery(detach)
            Next
            g_Audit.AuditAction("Delete Project " & projectID, 98, clientID, objDB)
        End If
    End Sub

End Class
