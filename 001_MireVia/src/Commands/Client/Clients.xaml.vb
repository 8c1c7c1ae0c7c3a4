' Defines the client commands of the control center: creating and opening client windows, deleting
' a client, sending web-password e-mails, and copying or clearing client permission sets. Each
' class derives from CommandBase, so it exposes a display name and a fixed Guid key, a MayExecute
' check against the current user's system permissions in g_Permissions, and a CanExecute check on
' the shape of the parameter. Parameters arrive as an Integer id, a TargetedObject carrying a
' ManagedType and an id, a model object, or a sequence of models. Execute turns each shape into a
' numeric id and then calls window openers, helper modules, or SQL through the injected IDb. The
' permission commands ask for confirmation through the window service first and write a row backup
' and an audit entry for each client they update.
Option Explicit On
Option Strict On

Imports System.Windows.Automation
Imports System.Windows.Forms
Imports EvvaLin.Data.Access
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Repositories
Imports EvvaLin.Repositories.REST
Imports EvvaLin.RepositoryAccess
Imports EvvaLinCommon
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces
Imports IxbeDor.ViewModels
Imports MireVia.ControlCenter
Imports MireVia.Localization
Imports UserControl = System.Windows.Controls.UserControl

Namespace Commands.Client
    ''' <summary>
    ''' Opens the client form for a new client. CanExecute is not overridden, so the base returns
    ''' True for any parameter, and only the ClientAdd permission in MayExecute gates the command.
    ''' </summary>
    Public Class CreateCommand
        Inherits CommandBase

        ''' <summary>
        ''' Held from construction and used only by Execute, so a command built with Nothing fails
        ''' only when it runs.
        ''' </summary>
        Private _windowOpener As IOpenWindow

        Public Sub New(windowOpener As IOpenWindow)
            _windowOpener = windowOpener
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Create Client"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ClientCreateCommandGuid
            End Get
        End Property

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            ' Whether the command may run depends only on the user's ClientAdd permission; the
            ' parameter is not examined.
            Return g_Permissions.SystemAccess(UserPermissions.ClientAdd)
        End Function

        Public Overrides Sub Execute(parameter As Object)
            ' The parameter is ignored; the form is always requested with id 0.
            _windowOpener.ClientForm(0)
        End Sub
    End Class

    ''' <summary>
    ''' MayExecute is not overridden, so the base returns True and no user permission is checked
    ''' before opening.
    ''' </summary>
    Public Class OpenCommand
        Inherits CommandBase

        Private _openWindow As IOpenWindow

        Public Sub New(openWindow As IOpenWindow)
            _openWindow = openWindow
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Client Open"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ClientOpenCommandGuid
            End Get
        End Property

        ''' <summary>
        ''' Any Integer is accepted, including 0 or negative values. A TargetedObject passes only
        ''' when it targets a client. Other shapes, such as client models, return False.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If TypeOf parameter Is Integer Then
                Return True
            End If

            If TypeOf parameter Is TargetedObject Then
                If (CType(parameter, TargetedObject)).TargetType = EvvaLin.Interfaces.ManagedType.Client Then Return True
            End If

            Return False
        End Function

        Public Overrides Sub Execute(parameter As Object)
            If TypeOf parameter Is Integer Then
                Dim clientId As Integer = CInt(parameter)
                _openWindow.ClientForm(clientId)
            ElseIf TypeOf parameter Is TargetedObject Then
                Dim target As TargetedObject = CType(parameter, TargetedObject)
                ' DirectCast needs TargetId to be a boxed Integer exactly; any other boxed type
                ' throws InvalidCastException.
                If target.TargetType = EvvaLin.Interfaces.ManagedType.Client Then _openWindow.ClientForm(DirectCast(target.TargetId, Integer))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Turns the parameter into a client id and name and passes them to modMainHelper.DeleteClient,
    ''' which receives them as a tree node.
    ''' </summary>
    Public Class DeleteCommand
        Inherits CommandBase
        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Delete Client"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.DeleteClientCommandGuid
            End Get
        End Property

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            Return g_Permissions.SystemAccess(UserPermissions.ClientDelete)
        End Function

        ''' <summary>
        ''' A TargetedObject passes on its type alone, without checking its id. A model, or a
        ''' sequence holding exactly one model, must have a numeric Id and a Name that is not blank.
        ''' Example: Id "12" with Name "Main Office" passes, Id "12a" fails IsNumeric, and a
        ''' sequence of two clients fails the Count = 1 test.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If TypeOf parameter Is TargetedObject Then
                Dim target As TargetedObject = CType(parameter, TargetedObject)
                Return target.TargetType = EvvaLin.Interfaces.ManagedType.Client
            ElseIf TypeOf parameter Is EvvaLin.Models.Client Then
                Dim clientModel As EvvaLin.Models.Client = CType(parameter, EvvaLin.Models.Client)
                Return Not String.IsNullOrWhiteSpace(clientModel.Id) AndAlso IsNumeric(clientModel.Id) AndAlso Not String.IsNullOrWhiteSpace(clientModel.Name)
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Client) Then
                Dim clients As IEnumerable(Of EvvaLin.Models.Client) = CType(parameter, IEnumerable(Of EvvaLin.Models.Client))
                Return clients.Count = 1 AndAlso
                       Not String.IsNullOrWhiteSpace(clients.First.Id) AndAlso
                       IsNumeric(clients.First.Id) AndAlso
                       Not String.IsNullOrWhiteSpace(clients.First.Name)
            End If

            Return False
        End Function

        Public Overrides Sub Execute(parameter As Object)
            If TypeOf parameter Is TargetedObject Then
                Dim target As TargetedObject = CType(parameter, TargetedObject)
                ' With a TargetedObject only the id is known, so the name is looked up through
                ' modDBaseHelper.getClientName, with "Not Selected" passed as the fallback text.
                If target.TargetType = EvvaLin.Interfaces.ManagedType.Client Then DeleteClient(DirectCast(target.TargetId, Integer), modDBaseHelper.getClientName(DirectCast(target.TargetId, Integer), "Not Selected"))
            ElseIf TypeOf parameter Is EvvaLin.Models.Client Then
                Dim clientModel As EvvaLin.Models.Client = CType(parameter, EvvaLin.Models.Client)
                ' Convert.ToInt32 parses the string Id and throws FormatException on text that is
                ' not an integer, so this branch relies on CanExecute having been checked first.
                DeleteClient(Convert.ToInt32(clientModel.Id), clientModel.Name)
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Client) Then
                Dim clients As IEnumerable(Of EvvaLin.Models.Client) = CType(parameter, IEnumerable(Of EvvaLin.Models.Client))
                ' First is safe here only because CanExecute required exactly one element; an
                ' empty sequence would throw InvalidOperationException.
                Dim client As EvvaLin.Models.Client = clients.First
                DeleteClient(Convert.ToInt32(client.Id), client.Name)
            End If
        End Sub

        ''' <summary>
        ''' Wraps the id and name in a WinForms TreeNode, with the name in Text and the id in Tag,
        ''' because modMainHelper.DeleteClient takes a node rather than separate values.
        ''' </summary>
        Private Sub DeleteClient(clientId As Integer, clientName As String)
            Dim node As New System.Windows.Forms.TreeNode With {
                .Text = clientName,
                .Tag = clientId
            }

            modMainHelper.DeleteClient(node)
        End Sub
    End Class

    ''' <summary>
    ''' Sends web-password e-mails for a client, a location or a contact. Each shape ends in
    ''' modUtil.SetWebPasswords, whose three id arguments after the database are contact, location
    ''' and client in that order, with 0 in the slots that are not used.
    ''' </summary>
    Public Class SendWebPasswordEmailCommand
        Inherits CommandBase

        Private _db As IDb

        Public Sub New(db As IDb)
            _db = db
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Send Web Password E-Mail"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.SendWebPasswordEmailCommandGuid
            End Get
        End Property

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            ' Both ClientEditWebLogin and ClientEditStatus are required; either one alone is not
            ' enough.
            Return (g_Permissions.SystemAccess(UserPermissions.ClientEditWebLogin) AndAlso g_Permissions.SystemAccess(UserPermissions.ClientEditStatus))
        End Function

        ''' <summary>
        ''' Only the TargetedObject branch checks MayExecute again. A bare model returns True, and a
        ''' sequence must hold exactly one item. A TargetedObject of any other type falls out of the
        ''' Select Case to the final False.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If TypeOf parameter Is TargetedObject Then
                Dim target As TargetedObject = CType(parameter, TargetedObject)

                Select Case target.TargetType
                    Case EvvaLin.Interfaces.ManagedType.Client,
                         EvvaLin.Interfaces.ManagedType.Location,
                         EvvaLin.Interfaces.ManagedType.Contact

                        Return MayExecute(parameter)
                End Select
            ElseIf TypeOf parameter Is EvvaLin.Models.Client OrElse
                   TypeOf parameter Is EvvaLin.Models.Location OrElse
                   TypeOf parameter Is EvvaLin.Models.Contact Then
                Return True
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Client) Then
                Dim clients As IEnumerable(Of EvvaLin.Models.Client) = CType(parameter, IEnumerable(Of EvvaLin.Models.Client))
                Return (clients.Count = 1)
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Location) Then
                Dim locations As IEnumerable(Of EvvaLin.Models.Location) = CType(parameter, IEnumerable(Of EvvaLin.Models.Location))
                Return (locations.Count = 1)
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Contact) Then
                Dim contacts As IEnumerable(Of EvvaLin.Models.Contact) = CType(parameter, IEnumerable(Of EvvaLin.Models.Contact))
                Return (contacts.Count = 1)
            End If

            Return False
        End Function

        ''' <summary>
        ''' Sequences are reduced with Single, which throws InvalidOperationException on zero or
        ''' several items. The Count = 1 test in CanExecute keeps valid calls away from that case.
        ''' </summary>
        Public Overrides Sub Execute(parameter As Object)
            If TypeOf parameter Is TargetedObject Then
                Dim target As TargetedObject = CType(parameter, TargetedObject)

                Select Case target.TargetType
                    Case EvvaLin.Interfaces.ManagedType.Client,
                         EvvaLin.Interfaces.ManagedType.Location,
                         EvvaLin.Interfaces.ManagedType.Contact

                        SendWebPasswordEmail(target)
                End Select
            ElseIf TypeOf parameter Is EvvaLin.Models.Client Then
                SendWebPasswordEmail(CType(parameter, EvvaLin.Models.Client))
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Client) Then
                SendWebPasswordEmail(CType(parameter, IEnumerable(Of EvvaLin.Models.Client)).Single)
            ElseIf TypeOf parameter Is EvvaLin.Models.Location Then
                SendWebPasswordEmail(CType(parameter, EvvaLin.Models.Location))
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Location) Then
                SendWebPasswordEmail(CType(parameter, IEnumerable(Of EvvaLin.Models.Location)).Single)
            ElseIf TypeOf parameter Is EvvaLin.Models.Contact Then
                SendWebPasswordEmail(CType(parameter, EvvaLin.Models.Contact))
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Contact) Then
                SendWebPasswordEmail(CType(parameter, IEnumerable(Of EvvaLin.Models.Contact)).Single)
            End If
        End Sub

        Private Sub SendWebPasswordEmail(target As TargetedObject)
            Select Case target.TargetType
                Case EvvaLin.Interfaces.ManagedType.Client
                    ' Example: a client target with id 42 calls SetWebPasswords with (0, 0, 42), a
                    ' location with id 42 gives (0, 42, 0), and a contact gives (42, 0, 0).
                    modUtil.SetWebPasswords(CType(_db, db), 0, 0, Convert.ToInt32(target.TargetId))

                Case EvvaLin.Interfaces.ManagedType.Location
                    modUtil.SetWebPasswords(CType(_db, db), 0, Convert.ToInt32(target.TargetId), 0)

                Case EvvaLin.Interfaces.ManagedType.Contact
                    modUtil.SetWebPasswords(CType(_db, db), Convert.ToInt32(target.TargetId), 0, 0)
            End Select

            ' The audit entry is written only on this TargetedObject path; the model overloads
            ' below record nothing.
            g_Audit.AuditAction("Send Web Password Email Command Accomplished", AuditActionType.ControlCenter, 0, Nothing, "", "", "")
        End Sub

        Private Sub SendWebPasswordEmail(clientModel As EvvaLin.Models.Client)
            ' Convert.ToInt32 on the string Id throws FormatException for text that is not an
            ' integer; CanExecute does not parse model ids for this command.
            modUtil.SetWebPasswords(CType(_db, db), 0, 0, Convert.ToInt32(clientModel.Id))
        End Sub

        Private Sub SendWebPasswordEmail(locationModel As EvvaLin.Models.Location)
            modUtil.SetWebPasswords(CType(_db, db), 0, Convert.ToInt32(locationModel.Id), 0)
        End Sub

        Private Sub SendWebPasswordEmail(contactModel As EvvaLin.Models.Contact)
            modUtil.SetWebPasswords(CType(_db, db), Convert.ToInt32(contactModel.Id), 0, 0)
        End Sub
    End Class

    ''' <summary>
    ''' Gives every client whose Permissions column is 0 its own copy of the selected client's
    ''' permission set, after a confirmation prompt. CanExecute is not overridden, so the base
    ''' returns True, and Execute acts only on a TargetedObject that targets a client.
    ''' </summary>
    Public Class CopyPermissionsCommand
        Inherits CommandBase

        Private _db As IDb
        Private _windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService
        ''' <summary>
        ''' Taken once from the shared LocalizationService.Instance when the command is constructed,
        ''' and used only for the table label passed to the backup.
        ''' </summary>
        Private _localizationService As ILocalizationService = MireVia.Localization.LocalizationService.Instance

        Private ReadOnly Property LocalizationService As ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        Public Sub New(db As IDb, windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService)
            _db = db
            _windowService = windowService
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Copy Client Permissions"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.CopyClientPermissionsCommandGuid
            End Get
        End Property

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            ' Gated by the RolesGridCaptionSystem permission, the same one used by both clear
            ' commands.
            Return g_Permissions.SystemAccess(UserPermissions.RolesGridCaptionSystem)
        End Function

        Public Overrides Sub Execute(parameter As Object)
            If TypeOf parameter Is TargetedObject Then
                Dim target As TargetedObject = CType(parameter, TargetedObject)
                If target.TargetType = EvvaLin.Interfaces.ManagedType.Client Then CopyClientPermissions(DirectCast(target.TargetId, Integer))
            End If
        End Sub

        ''' <summary>
        ''' Reads the source client's Permissions id, then lists the clients with Permissions = 0.
        ''' For each such client it allocates a new PermID, copies the source permission rows under
        ''' it, backs up the client row, points the client at the new PermID and audits the change.
        ''' An exception is logged through modUtil.LogEvent and ends the loop, so clients already
        ''' handled keep their new sets.
        ''' </summary>
        Private Sub CopyClientPermissions(clientId As Integer)
            Try
                If Not _windowService.ActionableResult("Copy Permissions to all clients without permissions?",
                                                       "Copy Client Permissions",
                                                       "COPY") Then Return

                Dim PermID As String
                ' GetValue is given "-9999" as its fallback value, the same marker tested after
                ' the GROUP_CONCAT query below.
                PermID = _db.GetValue(String.Format("Select Permissions From Clients Where ClientID={0};", clientId), "-9999", False)
                Dim sSql As String = "select ClientID From Clients Where Permissions=0"
                Dim ds As DataSet = _db.ExecuteDataTable(sSql, False)

                ' If no client has Permissions = 0 there is nothing to copy to, and the method
                ' returns without further queries.
                If modDBaseHelper.IsDataSetEmpty(ds) Then Return

                For Each dr As DataRow In ds.Tables(0).Rows
                    ' GROUP_CONCAT output is cut at the session's group_concat_max_len (1024 by
                    ' default in MySQL), which would truncate the VALUES list built below. Raising
                    ' it to 10000 before each query lets larger permission sets through.
                    _db.Execute("SET group_concat_max_len=10000;", False)
                    ' The new PermID is read inside the loop, so MAX + 1 sees the rows inserted in
                    ' the previous pass. Example: if the highest PermID is 7, the first client
                    ' gets 8, the insert makes 8 the maximum, and the next client gets 9.
                    Dim newPermID As String = _db.GetValue("Select MAX(PermID)+1 from Permissions;", "-9999", False)
                    ' Builds the VALUES list in SQL by turning each source row into
                    ' "(newPermID,ClassID,Permission)" joined by commas. Example: with newPermID 8
                    ' and source rows (ClassID 3, Permission 1) and (5, 0), the result is
                    ' "(8,3,1),(8,5,0)".
                    Dim permissionValues As String = _db.GetValue("Select GROUP_CONCAT(concat('(" & newPermID & ",',ClassID,',',Permission,')')) From Permissions Where PermID=" & PermID, "-9999", False)
                    ' When the marker comes back, no insert, update or audit happens for that
                    ' client, and its Permissions stays 0.
                    If permissionValues <> "-9999" Then
                        _db.Execute("Insert Into Permissions (PermID,ClassID,Permission) Values " & permissionValues, False)
                        ' The backup is taken before the update, so the audit entry holds the row
                        ' as it was before the new PermID was set.
                        Dim backup As String = modUtil.GenerateUpdateBackup(LocalizationService.GetString("Global", "Clients", True), CInt(dr("ClientID")), "ClientID", CType(_db, db))
                        _db.Execute("Update Clients Set Permissions=" & newPermID & " Where ClientID=" & dr("ClientID").ToString(), False)
                        g_Audit.AuditAction("Set",
                                            frmMain.gObjectType.Action,
                                            CInt(dr("ClientID")),
                                            _db,
                                            backup,
                                            "",
                                            "")
                    End If
                Next
            Catch ex As Exception
                modUtil.LogEvent($"Error executing Copy Client Permissions. {ex.Message}")
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Sets the chosen client's Permissions to 0 after the user confirms, keeping a backup of the
    ''' row and writing an audit entry.
    ''' </summary>
    Public Class ClearPermissionsCommand
        Inherits CommandBase

        Private _db As IDb
        Private _windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService
        Private _evvaLinConnectionFactory As IEvvaLinConnectionFactory = New MireVia.EvvaLinConnection.EvvaLinConnectionFactory

        Public Sub New(db As IDb, windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService)
            _db = db
            _windowService = windowService
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Clear Permissions"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ClearClientPermissionsCommandGuid
            End Get
        End Property

        Private ReadOnly Property EvvaLinConnectionFactory As IEvvaLinConnectionFactory
            Get
                Return _evvaLinConnectionFactory
            End Get
        End Property

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            Return g_Permissions.SystemAccess(UserPermissions.RolesGridCaptionSystem)
        End Function

        ''' <summary>
        ''' Nothing returns False. An Integer must be positive. A TargetedObject must target a
        ''' client and carry a boxed Integer id above 0. A model, or a one-item sequence, needs an
        ''' Id that Integer.TryParse accepts and that is above 0. Example: "15" passes, while "0",
        ''' "-3" and "15.0" fail.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If parameter Is Nothing Then Return False

            If TypeOf parameter Is Integer Then
                Dim clientId As Integer = CInt(parameter)
                Return clientId > 0
            ElseIf TypeOf parameter Is TargetedObject Then
                Dim target As TargetedObject = CType(parameter, TargetedObject)
                Return target.TargetType = EvvaLin.Interfaces.ManagedType.Client AndAlso
                       TypeOf target.TargetId Is Integer AndAlso CInt(target.TargetId) > 0
            ElseIf TypeOf parameter Is EvvaLin.Models.Client Then
                Dim clientId As Integer = 0
                Return Integer.TryParse((CType(parameter, EvvaLin.Models.Client)).Id, clientId) AndAlso
                       clientId > 0
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Client) Then
                Dim clients As IEnumerable(Of EvvaLin.Models.Client) = CType(parameter, IEnumerable(Of EvvaLin.Models.Client))
                Dim clientId As Integer = 0
                Return clients.Count = 1 AndAlso
                       Integer.TryParse(clients.First.Id, clientId) AndAlso
                       clientId > 0
            End If

            Return False
        End Function

        ''' <summary>
        ''' The Integer branch is tested first. Each branch assumes CanExecute has passed;
        ''' Convert.ToInt32 throws on Id text that is not an integer.
        ''' </summary>
        Public Overrides Sub Execute(parameter As Object)
            If TypeOf parameter Is Integer Then
                ClearClientPermissions(CInt(parameter))
            ElseIf TypeOf parameter Is TargetedObject Then
                Dim target As TargetedObject = CType(parameter, TargetedObject)
                If target.TargetType = EvvaLin.Interfaces.ManagedType.Client Then ClearClientPermissions(DirectCast(target.TargetId, Integer))
            ElseIf TypeOf parameter Is EvvaLin.Models.Client Then
                ClearClientPermissions(Convert.ToInt32(CType(parameter, EvvaLin.Models.Client).Id))
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Client) Then
                Dim clients As IEnumerable(Of EvvaLin.Models.Client) = CType(parameter, IEnumerable(Of EvvaLin.Models.Client))
                ClearClientPermissions(Convert.ToInt32(clients.First.Id))
            End If
        End Sub

        ''' <summary>
        ''' Nothing changes unless the user confirms. Errors from the backup, update or audit go to
        ''' g_Logger and are not rethrown, so the caller sees no difference between failure and
        ''' success.
        ''' </summary>
        Private Sub ClearClientPermissions(clientId As Integer)
            Try
                If _windowService.ActionableResult("Clear Permissions for this client?",
                                                   "Clear Permissions",
                                                   "CLEAR") Then
                    ' The backup is captured before the update so the audit keeps the client's
                    ' previous Permissions value.
                    Dim backup As String = modUtil.GenerateUpdateBackup("Clients", clientId, "ClientID", CType(_db, db))
                    _db.Execute("Update Clients Set Permissions=0 Where ClientID=" & clientId.ToString, False)
                    g_Audit.AuditAction("Cleared",
                                        frmMain.gObjectType.Action,
                                        clientId,
                                        _db,
                                        backup,
                                        "",
                                        "")
                End If
            Catch ex As Exception
                g_Logger.LogException(ex, Nothing)
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Resets Permissions to 0 for every other client listed for the current user in UserSec,
    ''' leaving the given client as it is. CanExecute and Execute accept the same parameter shapes
    ''' as ClearPermissionsCommand.
    ''' </summary>
    Public Class ClearAllPermissionsCommand
        Inherits CommandBase

        Private _db As IDb
        Private _windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService
        Private _evvaLinConnectionFactory As IEvvaLinConnectionFactory = New MireVia.EvvaLinConnection.EvvaLinConnectionFactory

        Public Sub New(db As IDb, windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService)
            ' Rejects missing dependencies when the command is constructed, so a null db or window
            ' service fails here rather than when Execute runs.
            If db Is Nothing OrElse windowService Is Nothing Then Throw New ArgumentNullException("Arguments db and windowService cannot be null.")
            _db = db
            _windowService = windowService
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Clear All Permissions"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.ClearAllClientPermissionsCommandGuid
            End Get
        End Property

        Private ReadOnly Property EvvaLinConnectionFactory As IEvvaLinConnectionFactory
            Get
                Return _evvaLinConnectionFactory
            End Get
        End Property

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            Return g_Permissions.SystemAccess(UserPermissions.RolesGridCaptionSystem)
        End Function

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If parameter Is Nothing Then Return False

            If TypeOf parameter Is Integer Then
                Dim clientId As Integer = CInt(parameter)
                Return clientId > 0
            ElseIf TypeOf parameter Is TargetedObject Then
                Dim target As TargetedObject = CType(parameter, TargetedObject)
                Return target.TargetType = EvvaLin.Interfaces.ManagedType.Client AndAlso
                       TypeOf target.TargetId Is Integer AndAlso CInt(target.TargetId) > 0
            ElseIf TypeOf parameter Is EvvaLin.Models.Client Then
                Dim clientId As Integer = 0
                Return Integer.TryParse((CType(parameter, EvvaLin.Models.Client)).Id, clientId) AndAlso
                       clientId > 0
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Client) Then
                Dim clients As IEnumerable(Of EvvaLin.Models.Client) = CType(parameter, IEnumerable(Of EvvaLin.Models.Client))
                Dim clientId As Integer = 0
                Return clients.Count = 1 AndAlso
                       Integer.TryParse(clients.First.Id, clientId) AndAlso
                       clientId > 0
            End If

            Return False
        End Function

        Public Overrides Sub Execute(parameter As Object)
            If TypeOf parameter Is Integer Then
                ClearAllPermissions(CInt(parameter))
            ElseIf TypeOf parameter Is TargetedObject Then
                Dim target As TargetedObject = CType(parameter, TargetedObject)
                If target.TargetType = EvvaLin.Interfaces.ManagedType.Client Then ClearAllPermissions(DirectCast(target.TargetId, Integer))
            ElseIf TypeOf parameter Is EvvaLin.Models.Client Then
                ClearAllPermissions(Convert.ToInt32(CType(parameter, EvvaLin.Models.Client).Id))
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Client) Then
                Dim clients As IEnumerable(Of EvvaLin.Models.Client) = CType(parameter, IEnumerable(Of EvvaLin.Models.Client))
                ClearAllPermissions(Convert.ToInt32(clients.First.Id))
            End If
        End Sub

        ''' <summary>
        ''' Asks for confirmation, then opens its own connection from the factory, using objConfig
        ''' as IEvvaLinConnectionSettings, for the UserSec query. The updates themselves go through
        ''' _db.
        ''' </summary>
        Private Sub ClearAllPermissions(clientId As Integer)
            Try
                If Not _windowService.ActionableResult("Clear Permissions for all clients but this one?",
                                                       "Clear All Permissions",
                                                       "CLEAR") Then Return


                Using EvvaLinConnection As IEvvaLinConnection = EvvaLinConnectionFactory.CreateConnection(CType(objConfig, IEvvaLinConnectionSettings))
                    ' DISTINCT clears each client once even when the user has several UserSec rows
                    ' for it, and the <> test excludes the selected client. Example: rows for
                    ' clients 3, 3, 7 and 9 with clientId 7 clear clients 3 and 9.
                    Using ds As DataSet = EvvaLinConnection.ExecuteQuery($"SELECT DISTINCT `ClientId` FROM `UserSec` WHERE `UserId` = {g_Permissions.User.UserID} AND `ClientId` <> {clientId}")
                        ' Returning inside the Using blocks still disposes both the DataSet and
                        ' the connection.
                        If modDBaseHelper.IsDataSetEmpty(ds) Then Return

                        For Each dr As DataRow In ds.Tables(0).Rows
                            ' Each client is backed up, updated and audited in turn. An exception
                            ' partway through stops the loop and is logged, while clients already
                            ' processed stay cleared.
                            Dim backup As String = modUtil.GenerateUpdateBackup("Clients", CInt(dr("ClientID")), "ClientID", CType(_db, db))
                            _db.Execute($"UPDATE `Clients` SET `Permissions` = 0 WHERE `ClientID` = {dr("ClientID")}", False)

                            g_Audit.AuditAction("Cleared",
                                                frmMain.gObjectType.Action,
                                                CInt(dr("ClientID")),
                                                _db,
                                                backup,
                                                "",
                                                "")
                        Next
                    End Using
                End Using
            Catch ex As Exception
                g_Logger.LogException(ex, Nothing)
            End Try
        End Sub
    End Class
End Namespace
