' Opens the new-ticket window for a computer, a client or a location. The parameter may be a
' TargetedObject with an Integer TargetId, or a Computer, list of Computers, Client or Location
' model. Execute reduces each one to an id and a type code: computers give their own id with -1,
' and clients give their id with -2. Locations are first mapped to their client and then use -2.
' CreateNewTicket keeps a single "Ticket\New Ticket" window, so an open one is brought forward and
' a new one is created, registered, set up and audited only when none exists. Unusable parameters
' are logged as warnings.
Imports EvvaLin.Interfaces
Imports EvvaLin.Models
Imports IxbeDor.Classes
Imports MireVia.Commands
Imports MireVia.LTDataAccess

Namespace Commands.Ticket
Partial Public Class CreateCommand
    Inherits CommandBase

#Region "Constructors"

    ''' <summary>
    ''' Constructor for <see cref="CreateCommand"/> that requires an <see cref="IDb"/> instance to be given.
    ''' </summary>
    ''' <param name="db">The <see cref="IDb"/> data access object used for getting data relating to this command.</param>
    Public Sub New(db As IDb, dal As IControlCenterDAL)
        ' Model types CommandHelpers accepts when the parameter is not a TargetedObject.
        _acceptableModels = New Dictionary(Of CommandHelpers.ModelType, Boolean) From {
            {CommandHelpers.ModelType.Computer, False},
            {CommandHelpers.ModelType.Client, False},
            {CommandHelpers.ModelType.Location, False}
        }
        _db = db
        _dal = dal
    End Sub

#End Region

#Region "Properties"

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Create Ticket"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.CreateNewTicketCommandGuid
        End Get
    End Property

#End Region

#Region "Public Functions"

    Public Overrides Function MayExecute(parameter As Object) As Boolean
        Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanCreateClientTickets)
    End Function

    Public Overrides Function CanExecute(parameter As Object) As Boolean
        If TypeOf parameter Is TargetedObject Then
            Dim target As TargetedObject = CType(parameter, TargetedObject)
            ' OrElse short-circuits, so the Integer cast runs only after TargetId is known to be a
            ' non-Nothing Integer. Ids below 1 are rejected before the type is checked.
            If target.TargetId Is Nothing OrElse (Not TypeOf target.TargetId Is Integer) OrElse CType(target.TargetId, Integer) < 1 Then Return False
            Select Case target.TargetType
                Case ManagedType.Computer, ManagedType.Client, ManagedType.Location
                    Return True
                Case Else
                    Return False
            End Select
        End If

        Return CommandHelpers.IsParameterAnAcceptableModel(parameter, CommandName, _acceptableModels)
    End Function

    Public Overrides Sub [Execute](parameter As Object)
        If TypeOf parameter Is TargetedObject Then
            Dim target = CType(parameter, TargetedObject)
            ' Only the id's type is checked here; the rule that the id must be positive lives in
            ' CanExecute.
            If Not TypeOf target.TargetId Is Integer Then
                g_Logger.LogEvent(String.Format("{0} command recieved a parameter with an incorrect id data type. Exiting command.", CommandName), EventLogEntryType.Warning, 1, False)
                Return
            End If

            Select Case target.TargetType
                Case ManagedType.Client
                    ' frmNTicket receives -2 with a client id and -1 with a computer id.
                    CreateNewTicket(CType(target.TargetId, Integer), -2)
                    Return
                Case ManagedType.Computer
                    CreateNewTicket(CType(target.TargetId, Integer), -1)
                    Return
                Case ManagedType.Location
                    ' A location is opened as its owning client: objCache.LocationClientID maps
                    ' the location id to a client id, which is paired with -2.
                    CreateNewTicket(objCache.LocationClientID(CType(target.TargetId, Integer)), -2)
                    Return
                Case Else
                    g_Logger.LogEvent(String.Format("Unable to perform {0} command. Invalid TargetedObject type used as parameter. Exiting command.", CommandName), EventLogEntryType.Warning, 1, False)
                    Return
            End Select
        End If

        If TypeOf parameter Is EvvaLin.Models.Computer Then
            ' HelperMethods.GetComputerId derives the id from the model. The list branch below
            ' treats a result of 0 as nothing to open.
            Dim computerId = Computer.HelperMethods.GetComputerId(parameter, CommandName, _dal)
            CreateNewTicket(computerId, -1)
            Return
        End If

        If TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Computer) Then
            Dim computerId = Computer.HelperMethods.GetComputerId(parameter, CommandName, _dal)
            If computerId = 0 Then Return
            CreateNewTicket(computerId, -1)
            Return
        End If

        If TypeOf parameter Is EvvaLin.Models.Client Then
            Dim model = CType(parameter, EvvaLin.Models.Client)
            CreateNewTicket(Convert.ToInt32(model.Id), -2)
            Return
        End If

        If TypeOf parameter Is EvvaLin.Models.Location Then
            Dim model = CType(parameter, EvvaLin.Models.Location)
            ' A Location model opens a ticket for the client it refers to, so model.Client must be
            ' set.
            CreateNewTicket(Convert.ToInt32(model.Client.Id), -2)
            Return
        End If

        ' Reached for any other type, including Nothing.
        g_Logger.LogEvent(String.Format("Unable to perform {0} command. Invalid data type used as parameter. Exiting command.", CommandName), EventLogEntryType.Warning, 1, False)
    End Sub

#End Region

#Region "Private Methods"

    Private Sub CreateNewTicket(targetId As Integer, targetTypeId As Integer)
        Dim s As String = "Ticket\New Ticket"

        Try
            Dim frmT As Form

            ' When the window is already open, it is brought forward and this call's targetId and
            ' targetTypeId are not applied to it.
            If g_OpenWindows.List.ContainsKey(s) = True Then
                frmT = CType(g_OpenWindows.List(s), Form)
                BringFormToFront(frmT)
            Else
                frmT = New frmNTicket(targetId, targetTypeId)
                g_OpenWindows.List.Add(s, frmT)
                SetupWindow(frmT, s, CBool(objConfig.Windows("Ticket")), False, False)
                ' The audit entry records the window key and title together with the target id.
                g_Audit.AuditAction(String.Concat(s, "-", frmT.Text), AuditActions.OpenWindow, targetId, _db, "", "", "")
            End If

        Catch ex As Exception
            ' Failures while creating, registering or setting up the form are logged and not
            ' rethrown.
            g_Logger.LogEvent(String.Format("Error in CreateNewTicket.  Message: {0}", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
    End Sub

#End Region
End Class
End Namespace
