''' <summary>
''' Loads one MasterGroups row by ID into a GroupInfo, copying the master value, name, notes and two
''' linked IDs. A missing row is logged and the default GroupInfo is returned. Errors are not caught
''' here and reach the caller.
''' </summary>
Public Module GroupInfoImplementation
    Public Function GetGroupInfo(ByVal ID As Integer, ByVal db As Interfaces.IDb) As EvvaLin.Interfaces.GroupInfo
        Dim info As New EvvaLin.Interfaces.GroupInfo
        ' More columns are selected than are read; only Master, Name, Notes, AutoJoinScript and
        ' Template are copied below.
        Dim sSQL As String = "select `GroupID`, `ParentID`, `Parents`, `Children`, `depth`, `Name`, `FullName`, `Permissions`, `Template`, `AutoJoinScript`, `Master`, `LimitToParent`, `Control`, `ControlID`, `Notes` " & _
            " FROM MasterGroups" & _
            " WHERE GroupID=" & ID
        Using dTable As DataSet = db.ExecuteDataSet(sSQL, False)

            If Not dTable Is Nothing AndAlso dTable.Tables.Count > 0 AndAlso dTable.Tables(0).Rows.Count > 0 Then
                For Each DR As DataRow In dTable.Tables(0).Rows()
                    ' If appear not to have problems, then do the assignments
                    info.ID = ID
                    ' Master is converted with no null check, unlike the fields after it.
                    info.Master = CType(DR.Item("Master"), Integer)
                    If Not DR.IsNull("Name") Then
                        info.Name = DR.Item("Name").ToString
                    End If

                    If Not DR.IsNull("Notes") Then
                        info.Notes = DR.Item("Notes").ToString
                    End If

                    If Not DR.IsNull("AutoJoinScript") Then
                        ' The AutoJoinScript column fills SearchID, and Template fills TemplateID.
                        info.SearchID = DR.Item("AutoJoinScript")
                    End If

                    If Not DR.IsNull("Template") Then
                        info.TemplateID = DR.Item("Template")
                    End If

                Next
            Else
                LogEvent("Plugin error Load Group Not Found: " & ID)
            End If
        End Using
        Return info
    End Function
End Module
