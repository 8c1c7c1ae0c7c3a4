' Opens a user's calendar, found through the user's email address. The parameter may be a user id,
' a User model or a one-item list of users. CanExecute succeeds only when a usable email can be
' found: the model's own Email is used first, and otherwise GetEmailAddressForUser reads it from
' the Users table. Execute follows the same order and passes the address to OpenCalendar.
' MayExecute requires the CanAddUsers permission.
Imports EvvaLin.Models
Imports MireVia.Commands
Imports MireVia.EvvaLinConnection
Imports MireVia.LTDataAccess
Imports EvvaLinCommon

Namespace Commands.User
Partial Public Class OpenUserCalendarCommand
    Inherits CommandBase

#Region "Constructors"

    Public Sub New(dal As IControlCenterDAL)
        _dal = dal
    End Sub

#End Region

#Region "Properties"

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Open User Calendar"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.OpenUserCalendarCommandGuid
        End Get
    End Property

    ''' <summary>
    ''' Each lookup opens its own connection from this factory and disposes it afterwards.
    ''' </summary>
    Private ReadOnly Property EvvaLinConnectionFactory As IEvvaLinConnectionFactory = New MireVia.EvvaLinConnection.EvvaLinConnectionFactory

#End Region

#Region "Public functions"

    Public Overrides Function MayExecute(parameter As Object) As Boolean
        Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanAddUsers)
    End Function

    Public Overrides Function CanExecute(parameter As Object) As Boolean
        If TypeOf parameter Is Integer Then
            Dim userId = CType(parameter, Integer)
            If userId < 1 Then Return False
            Dim emailAddress = GetEmailAddressForUser(userId)
            If String.IsNullOrWhiteSpace(emailAddress) OrElse IsNumeric(emailAddress) Then Return False
            Return True

        ElseIf TypeOf parameter Is EvvaLin.Models.User OrElse TypeOf parameter Is IEnumerable(Of EvvaLin.Models.User) Then
            Dim model As EvvaLin.Models.User
            If TypeOf parameter Is EvvaLin.Models.User Then
                model = CType(parameter, EvvaLin.Models.User)
            Else
                Dim users = CType(parameter, IEnumerable(Of EvvaLin.Models.User))
                ' Only single-user lists are accepted.
                If users.Count <> 1 Then Return False
                model = users.Single
            End If

            Dim userId As Integer = -1
            ' The Id must parse as an integer of at least 1, for example "3" passes while "0"
            ' fails.
            If Not Integer.TryParse(model.Id, userId) OrElse userId < 1 Then Return False

            ' A non-blank Email on the model is accepted without a database query and without the
            ' numeric check.
            If Not String.IsNullOrWhiteSpace(model.Email) Then Return True

            Dim emailAddress = GetEmailAddressForUser(userId)
            If String.IsNullOrWhiteSpace(emailAddress) OrElse IsNumeric(emailAddress) Then Return False
            Return True

        Else
            Return False
        End If
    End Function

    Public Overrides Sub Execute(parameter As Object)
        If TypeOf parameter Is Integer Then
            ' Execute does not check the address again; whatever the lookup returns goes to
            ' OpenCalendar.
            OpenCalendar(GetEmailAddressForUser(CType(parameter, Integer)))
            Return
        End If

        If TypeOf parameter Is EvvaLin.Models.User Then
            Dim model = CType(parameter, EvvaLin.Models.User)
            If Not String.IsNullOrWhiteSpace(model.Email) Then
                OpenCalendar(model.Email)
            Else
                ' The database is used only when the model carries no Email.
                OpenCalendar(GetEmailAddressForUser(Convert.ToInt32(model.Id)))
            End If

            Return
        End If

        If TypeOf parameter Is IEnumerable(Of EvvaLin.Models.User) Then
            Dim model = CType(parameter, IEnumerable(Of EvvaLin.Models.User)).Single
            If Not String.IsNullOrWhiteSpace(model.Email) Then
                OpenCalendar(model.Email)
            Else
                OpenCalendar(GetEmailAddressForUser(Convert.ToInt32(model.Id)))
            End If
        End If
    End Sub

#End Region

#Region "Private functions"

    Private Function GetEmailAddressForUser(userId As Integer) As String
        Using EvvaLinConnection As IEvvaLinConnection = EvvaLinConnectionFactory.CreateConnection(objConfig)
            ' The Using block disposes the connection once the scalar result has been returned,
            ' and the integer id is placed directly into the query text.
            Return EvvaLinConnection.ExecuteScalarQuery($"SELECT `Email` FROM `Users` WHERE `UserId`={userId}")
        End Using
    End Function

#End Region
End Class
End Namespace
