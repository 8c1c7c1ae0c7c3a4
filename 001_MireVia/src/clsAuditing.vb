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
        ' Action levels are loaded once, so later changes to auditactions are not seen by this
        ' instance.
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
            ' An action ID missing from the table gives Nothing, and CInt turns that into 0, so
            ' the action is logged for any audit level of 0 or more.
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
                ' The insert runs on a thread-pool thread. AuditAction returns before the row is
                ' written, and insert errors never reach the Catch below.
                System.Threading.ThreadPool.QueueUserWorkItem(AddressOf WorkerAudit, strQuery)
            End If
        Catch Ex As Exception
            g_Logger.LogEventHandler("Auditing ", Ex)
        End Try
    End Sub
    Public Sub WorkerAudit(State As Object)
        Try
            Dim strQuery As String = CStr(State)
            ObjdbAudit.Execute(strQuery)
        Catch ex As Exception

        End Try
    End Sub
#End Region
End Class
