' Writes user-action audit rows to h_users, filtered per action. The constructor loads the
' ActionID-to-Level map from auditactions once and keeps the given IDb for all later writes. Each
' AuditAction overload compares the current user's AuditLevel with the action's level, builds an
' insert and queues it on the thread pool. The call therefore returns before the row is written,
' and write failures show up only through g_Logger.
Imports EvvaLin.Data
Friend Class clsAuditing
#Region "Public Variables"
    Private Actions As Hashtable
    Private ObjdbAudit As IDb
#End Region
    ''' <summary>
    ''' downloads audit id's and audit levels
    ''' </summary>
    ''' <param name="objdb">The database connection</param>
    Sub New(objdb As IDb)
        ' Lookups use Action.ToString, so the map is read by the text form of ActionID. Levels
        ' changed in the table later are not seen by this instance.
        Actions = objdb.GetRowsTable("Select ActionID,Level from auditactions;")
        ObjdbAudit = objdb
    End Sub
#Region "Public Methods"
    ''' <summary>
    ''' Audit action
    ''' </summary>
    ''' <param name="Msg">Message to be logged</param>
    ''' <param name="Action">Action ID (See AuditActions)</param>
    ''' <param name="ID">Optional applicable ID (See Reference)</param>
    Friend Sub AuditAction(Msg As String, Action As Integer, Optional ID As Integer = 0, Optional objdb As IDb = Nothing, Optional Undo As String = "")
        Try
            ' An ActionID missing from the map gives Nothing, and CInt(Nothing) is 0, so it is
            ' logged for any AuditLevel of 0 or more. With AuditLevel 2 and a stored Level 3,
            ' nothing is written.
            If g_Permissions.User.AuditLevel >= CInt(Actions(Action.ToString)) Then
                Dim strQuery As String = _
                    "Insert Into h_users (UserID,Message,ID,AuditAction,`Undo`) Values(" &
                    g_Permissions.User.UserID &
                    "," &
                    modDBaseHelper.CheckString(Msg, ",", True) &
                    ID.ToString & "," &
                    Action.ToString & "," &
                    modDBaseHelper.CheckString(Undo, " ", True) &
                ");"
                ' The query text is the work item's state; WorkerAudit later runs it on
                ' ObjdbAudit, not on any objdb passed here.
                System.Threading.ThreadPool.QueueUserWorkItem(AddressOf WorkerAudit, strQuery)
            End If
        Catch Ex As Exception
            g_Logger.LogEventHandler("Auditing ", Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Audit action on a named object: like AuditAction, plus the object's GUID and name (h_users
    ''' ObjectGuid, ObjectName). Written on a thread-pool thread.
    ''' </summary>
    Friend Sub AuditAction(Msg As String, Action As Integer, ID As Integer, objdb As IDb, Undo As String, objectGuid As String, objectName As String)
        Try
            If g_Permissions.User.AuditLevel >= CInt(Actions(Action.ToString)) Then
                Dim q As New EvvaLin.Interfaces.ParameterizedQuery3 With {
                    .Query = "INSERT INTO h_users (UserID, Message, ID, AuditAction, `Undo`, ObjectGuid, ObjectName) VALUES (@user, @msg, @id, @action, @undo, @guid, @name);"}
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@user", g_Permissions.User.UserID.ToString()))
                ' Msg, Undo, objectGuid and objectName that are Nothing are sent as empty strings.
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@msg", If(Msg, "")))
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", ID.ToString()))
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@action", Action.ToString()))
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@undo", If(Undo, "")))
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@guid", If(objectGuid, "")))
                q.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@name", If(objectName, "")))
                ' The Catch below covers only building q; the insert itself runs later on a pool
                ' thread.
                System.Threading.ThreadPool.QueueUserWorkItem(Sub() ObjdbAudit.ParameterizedNonQuery(q))
            End If
        Catch Ex As Exception
            g_Logger.LogEventHandler("Auditing ", Ex)
        End Try
    End Sub
    ''' <summary>
    ''' State must be the SQL text queued by the first AuditAction. Failures are logged, not raised,
    ''' because no caller waits on this thread.
    ''' </summary>
    Public Sub WorkerAudit(State As Object)
        Try
            Dim strQuery As String = CStr(State)
            ObjdbAudit.Execute(strQuery)
        Catch ex As Exception
            g_Logger.LogEventHandler("Auditing ", ex)
        End Try
    End Sub
#End Region
End Class
