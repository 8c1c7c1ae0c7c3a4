Imports EvvaLinCommon

''' <summary>
''' The variables an extra field's lookup query may name (%...%), for callers outside the
''' control: those of the target (computer, location, client, network device or ticket, by the
''' field's form) and of the signed-in user, as the control's own drop-downs use them.
''' </summary>
Partial Public Class ucExtraDataFields

    ''' <summary>
    ''' The variables for an extra field of form (1/4 computer, 2 location, 3 client, 5 network
    ''' device, 6 ticket) shown for targetId; con runs the look-ups of the target's owners.
    ''' </summary>
    Public Shared Function GetEDFVariables(ByVal form As Integer, ByVal targetId As Integer, ByVal con As IEvvaLinConnection) As Hashtable
        Dim ht As New Hashtable
        Dim sqlConn As MySql.Data.MySqlClient.MySqlConnection = objdbfrm.Conn
        Dim tid As Integer
        LoadVariables(ht, targetId, 7, sqlConn, "%")
        LoadVariables(ht, g_Permissions.User.UserID, 17, sqlConn, "%")

        Select Case form
            Case 1, 4
                LoadVariables(ht, targetId, 1, sqlConn, "%")
                LoadVariables(ht, targetId, 8, sqlConn, "%")
                LoadComputerOwnerVariables(ht, targetId, con, sqlConn)
            Case 2
                LoadVariables(ht, targetId, 3, sqlConn, "%")
                LoadVariables(ht, ScalarOf(con, "Select ClientID From Locations Where LocationID=@id", targetId), 2, sqlConn, "%")
            Case 3
                LoadVariables(ht, targetId, 2, sqlConn, "%")
            Case 5
                LoadVariables(ht, targetId, 9, sqlConn, "%")
                tid = ScalarOf(con, "Select ComputerID From NetworkDevices Where DeviceID=@id", targetId)
                LoadVariables(ht, tid, 1, sqlConn, "%")
                LoadComputerOwnerVariables(ht, tid, con, sqlConn)
            Case 6
                ' A ticket tied to a computer gives computer, location and client variables;
                ' otherwise only those of the ticket's client.
                tid = ScalarOf(con, "Select ComputerID From Tickets Where TicketID=@id", targetId)
                If tid > 0 Then
                    LoadVariables(ht, tid, 1, sqlConn, "%")
                    LoadComputerOwnerVariables(ht, tid, con, sqlConn)
                Else
                    LoadVariables(ht, ScalarOf(con, "Select ClientID From Tickets Where TicketID=@id", targetId), 2, sqlConn, "%")
                End If
        End Select
        Return ht
    End Function

    ''' <summary>
    ''' The location and client variables of a computer.
    ''' </summary>
    Private Shared Sub LoadComputerOwnerVariables(ByVal ht As Hashtable, ByVal computerId As Integer, ByVal con As IEvvaLinConnection, ByVal sqlConn As MySql.Data.MySqlClient.MySqlConnection)
        LoadVariables(ht, ScalarOf(con, "Select LocationID From Computers Where ComputerID=@id", computerId), 3, sqlConn, "%")
        LoadVariables(ht, ScalarOf(con, "Select ClientID From Computers Where ComputerID=@id", computerId), 2, sqlConn, "%")
    End Sub

    ''' <summary>
    ''' The number a look-up of one id (@id) gives; -9999 when it gives none.
    ''' </summary>
    Private Shared Function ScalarOf(ByVal con As IEvvaLinConnection, ByVal sql As String, ByVal id As Integer) As Integer
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = sql}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", id.ToString()))
        Dim value As String = con.ExecuteScalarQuery(query)
        If String.IsNullOrEmpty(value) OrElse Not IsNumeric(value) Then Return -9999
        Return CInt(value)
    End Function

End Class
