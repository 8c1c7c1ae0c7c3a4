' Carries out client actions from the UI: it opens the client form, clears or copies permission
' sets in the Clients and Permissions tables, and resets web passwords. Each permission action
' first asks the user through the window service and does nothing unless the answer is True.
' Database work goes through the injected IDb, and each changed client gets an audit entry built
' with GenerateUpdateBackup. In the permission actions, exceptions are logged and swallowed, so
' callers do not see the failure.
Imports EvvaLin.Interfaces.Localization
Imports IxbeDor.Services.WindowService.Interfaces

Namespace ActionService.Services
    Public Class ClientActionService : Implements Interfaces.IClientActions
        Private _dal As IControlCenterDAL
        Private _db As IDb
        Private _windowService As IWindowService
        ''' <summary>
        ''' Taken from the localization singleton when the object is created, unlike the other
        ''' fields, which are passed to the constructor.
        ''' </summary>
        Private _localizationService As ILocalizationService = MireVia.Localization.LocalizationService.Instance
        Private ReadOnly Property LocalizationService As ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property
        Sub New(dal As IControlCenterDAL, db As IDb, windowService As IWindowService)
            _dal = dal
            _db = db
            Me._windowService = windowService
        End Sub

        ''' <summary>
        ''' Opens the specified client's client form.
        ''' </summary>
        ''' <param name="targetId">unique client id.</param>
        Public Sub Open(targetId As Integer) Implements Interfaces.IClientActions.Open
            g_WindowOpener.ClientForm(targetId)
        End Sub


        ''' <summary>
        ''' Clear all permissions for all clients other than this one.
        ''' </summary>
        ''' <param name="targetId">unique client id.</param>
        Public Sub ClearAllPermissions(targetId As Integer) Implements Interfaces.IClientActions.ClearAllPermissions
            Try
                Dim strSQL As String
                If _windowService.ActionableResult("Clear Permissions for all clients but this one?", "Clear All Permissions", "CLEAR") = True Then
                    ' Selects every other client, including ones already at 0, and each one is
                    ' then updated and audited separately.
                    strSQL = "select ClientID From Clients Where ClientID<>" & targetId.ToString
                    Using rsIDs As DataSet = _db.ExecuteDataTable(strSQL, False)
                        If IsDataSetEmpty(rsIDs) = True Then Exit Sub
                        For Each row As DataRow In rsIDs.Tables(0).Rows
                            _db.Execute(String.Format("Update Clients Set Permissions=0 Where ClientID={0}", row("ClientID")), False)
                            ' The backup is generated here, after the update above has run,
                            ' because it is evaluated as an argument of the audit call.
                            g_Audit.AuditAction("Cleared", frmMain.gObjectType.Action, CInt(row("ClientID")), _db, GenerateUpdateBackup(LocalizationService.GetString("Global", "Clients", True), CInt(row("ClientID")), "ClientID", _db), "", "")
                        Next
                    End Using
                End If
            Catch ex As Exception
                g_Logger.LogException(ex, Nothing)
            End Try
        End Sub


        ''' <summary>
        ''' Clears permissions for the specifed client.
        ''' </summary>
        ''' <param name="targetId">unique client id.</param>
        Public Sub ClearPermissions(targetId As Integer) Implements Interfaces.IClientActions.ClearPermissions
            Try
                If _windowService.ActionableResult("Clear Permissions for this client?", "Clear Permissions", "CLEAR") = True Then
                    _db.Execute(String.Format("Update Clients Set Permissions=0 Where ClientID={0};", targetId), False)
                    g_Audit.AuditAction("Cleared", frmMain.gObjectType.Action, targetId, _db, GenerateUpdateBackup(LocalizationService.GetString("Global", "Clients", True), targetId, "ClientID", _db), "", "")
                End If
            Catch ex As Exception
                g_Logger.LogException(ex, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Copies the permissions from this client to all clients without permissions.
        ''' </summary>
        ''' <param name="targetId">unique client id.</param>
        Public Sub CopyPermissions(targetId As Integer) Implements Interfaces.IClientActions.CopyPermissions
            Try
                If Not _windowService.ActionableResult("Copy Permissions to all clients without these permissions?", "Copy Permissions?", "COPY") Then Exit Sub
                ' Reads the source client's permission set id; -9999 is the fallback passed to
                ' GetValue.
                Dim currPerm = _db.GetValue(String.Format("Select Permissions From Clients Where ClientID={0};", targetId), "-9999", False)
                ' Targets clients whose Permissions column is 0, the same value the clear actions
                ' write.
                Dim strSQL = "select ClientID From Clients Where Permissions=0"
                Using rsIDs As DataSet = _db.ExecuteDataTable(strSQL, False)
                    If IsDataSetEmpty(rsIDs) = True Then Exit Sub
                    For Each row As System.Data.DataRow In rsIDs.Tables(0).Rows
                        ' Raises the MySQL session limit on GROUP_CONCAT output so a long
                        ' permission list is not cut short before it becomes an insert.
                        _db.Execute("SET group_concat_max_len=10000;", False)
                        ' Computed inside the loop so each client gets its own id: once rows are
                        ' inserted under one id, the next pass gets the following one.
                        Dim newPermID = _db.GetValue("Select MAX(PermID)+1 from Permissions;", "-9999", False)
                        ' Builds the VALUES list by copying each row of the source set under the
                        ' new id; with newPermID 42 and source rows (ClassID 3, Permission 1) and
                        ' (7, 0), permData becomes (42,3,1),(42,7,0).
                        Dim permData = _db.GetValue(String.Format("Select GROUP_CONCAT(concat('({0},',ClassID,',',Permission,')')) From Permissions Where PermID={1};", newPermID, currPerm), "-9999", False)
                        ' When GetValue yields its -9999 fallback, the client is left as it is and
                        ' the same id is tried for the next client.
                        If permData <> "-9999" Then
                            _db.Execute("Insert Into Permissions (PermID,ClassID,Permission) Values " & permData, False)
                            ' Generated before the Permissions update, unlike in
                            ' ClearAllPermissions, so it runs against the row as it was.
                            Dim backup As String = GenerateUpdateBackup(LocalizationService.GetString("Global", "Clients", True), CInt(row("ClientID")), "ClientID", _db)
                            _db.Execute("Update Clients Set Permissions=" & newPermID & " Where ClientID=" & row("ClientID").ToString, False)
                            g_Audit.AuditAction("Set", frmMain.gObjectType.Action, CInt(row("ClientID")), _db, backup, "", "")
                        End If
                    Next
                End Using
            Catch ex As Exception
                g_Logger.LogException(ex, Nothing)
            End Try
        End Sub

        Public Function Create() As Integer Implements Interfaces.IClientActions.Create
            ' Opens the same client form as Open, with 0 given as the client id.
            g_WindowOpener.ClientForm(0)
        End Function

        Public Sub LimitToPrimary() Implements Interfaces.IClientActions.LimitToPrimary
        End Sub

        ''' <summary>
        ''' Sets new web passwords for the specified client.
        ''' </summary>
        ''' <param name="targetId">unique client id.</param>
        Public Sub SendWebPassowrdEmail(targetId As Integer) Implements Interfaces.IClientActions.SendWebPassowrdEmail
            SetWebPasswords(_db, 0, 0, targetId)
        End Sub


    End Class
End Namespace
