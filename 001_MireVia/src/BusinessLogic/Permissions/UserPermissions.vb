Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Data.Models
Imports Rights = EvvaLinCommon.PermissionsManager

Namespace BusinessLogic.Permissions
	''' <summary>
	''' The permissions pack of the signed-in console user that the units of work are created with:
	''' the checks and the client scoping of the session's permissions (g_Permissions). The
	''' console connects with the user's own database credentials.
	''' </summary>
	Public Class UserPermissions
		Implements IAccessPermissions

		Private ReadOnly _username As String

		''' <summary>Flag 4 of the user's Flags: limited to the clients and computers of the user's open tickets.</summary>
		Private Const TICKET_SECURITY_FLAG As Integer = 4

		Public Sub New(username As String)
			_username = username
		End Sub

		Public Property UnitOfWork As IUnitOfWork Implements IAccessPermissions.UnitOfWork

		Public ReadOnly Property Username As String Implements IAccessPermissions.Username
			Get
				Return _username
			End Get
		End Property

		''' <summary>The desktop console, not the web control center.</summary>
		Public ReadOnly Property WebAccess As Boolean Implements IAccessPermissions.WebAccess
			Get
				Return False
			End Get
		End Property

		Public ReadOnly Property TicketBasedSecurity As Boolean Implements IAccessPermissions.TicketBasedSecurity
			Get
				Return (g_Permissions.User.Flags And TICKET_SECURITY_FLAG) = TICKET_SECURITY_FLAG
			End Get
		End Property

		''' <summary>The console's unit of work factory holds the user's connection settings only.</summary>
		Public ReadOnly Property UseUserCredentialsForLogin As Boolean Implements IAccessPermissions.UseUserCredentialsForLogin
			Get
				Return True
			End Get
		End Property

		Public Function ClientAccess(permission As Rights.ClientPermissions, clientID As Integer) As Boolean Implements IAccessPermissions.ClientAccess
			Return g_Permissions.ClientAccess(CInt(permission), clientID)
		End Function

		Public Function ComputerAccess(permission As Rights.ComputerPermissions, computerID As Integer) As Boolean Implements IAccessPermissions.ComputerAccess
			Return g_Permissions.ComputerAccess(CInt(permission), computerID)
		End Function

		Public Function ComputerAccess(permission As Rights.ContactPermissions, computerID As Integer) As Boolean Implements IAccessPermissions.ComputerAccess
			Return g_Permissions.ComputerAccess(CInt(permission), computerID)
		End Function

		Public Function SystemAccess(permission As Rights.UserPermissions) As Boolean Implements IAccessPermissions.SystemAccess
			Return g_Permissions.SystemAccess(CInt(permission))
		End Function

		''' <summary>The computers of the clients the user may see (all for a super admin).</summary>
		Public Function Filter(source As IQueryable(Of Computer)) As IQueryable(Of Computer) Implements IAccessPermissions.Filter
			If g_Permissions.SuperAdmin Then Return source
			Dim clientIds As List(Of Integer) = g_Permissions.ClientIDList.ToList()
			Return source.Where(Function(c) clientIds.Contains(c.ClientID))
		End Function

		Public Function Filter(source As IQueryable(Of Client)) As IQueryable(Of Client) Implements IAccessPermissions.Filter
			If g_Permissions.SuperAdmin Then Return source
			Dim clientIds As List(Of Integer) = g_Permissions.ClientIDList.ToList()
			Return source.Where(Function(c) clientIds.Contains(c.ClientID))
		End Function

		Public Function Filter(source As IQueryable(Of Location)) As IQueryable(Of Location) Implements IAccessPermissions.Filter
			If g_Permissions.SuperAdmin Then Return source
			Dim clientIds As List(Of Integer) = g_Permissions.ClientIDList.ToList()
			Return source.Where(Function(l) clientIds.Contains(l.ClientID))
		End Function

		''' <summary>Tickets of the clients the user may see, and tickets of no client.</summary>
		Public Function Filter(source As IQueryable(Of Ticket)) As IQueryable(Of Ticket) Implements IAccessPermissions.Filter
			If g_Permissions.SuperAdmin Then Return source
			Dim clientIds As List(Of Integer) = g_Permissions.ClientIDList.ToList()
			Return source.Where(Function(t) Not t.ClientID.HasValue OrElse clientIds.Contains(t.ClientID.Value))
		End Function

		''' <summary>The console's users are not scoped by client; user management is a system right.</summary>
		Public Function Filter(source As IQueryable(Of User)) As IQueryable(Of User) Implements IAccessPermissions.Filter
			Return source
		End Function

		''' <summary>Other tables are not scoped by client.</summary>
		Public Function Filter(Of T As Class)(source As IQueryable(Of T)) As IQueryable(Of T) Implements IAccessPermissions.Filter
			Return source
		End Function

		Public Function OkToDelete(entity As Object) As Boolean Implements IAccessPermissions.OkToDelete
			Return MayChange(entity)
		End Function

		Public Function OkToAdd(entity As Object) As Boolean Implements IAccessPermissions.OkToAdd
			Return MayChange(entity)
		End Function

		Public Function OkToModify(entity As Object) As Boolean Implements IAccessPermissions.OkToModify
			Return MayChange(entity)
		End Function

		''' <summary>
		''' A computer, client or location may be changed by a user who may see its client (a new
		''' computer has no id yet);
		''' other rows are guarded by the system rights of the screens that change them.
		''' </summary>
		Private Function MayChange(entity As Object) As Boolean
			If TypeOf entity Is Computer Then Return g_Permissions.ClientAccess(, DirectCast(entity, Computer).ClientID)
			If TypeOf entity Is Client Then Return g_Permissions.ClientAccess(, DirectCast(entity, Client).ClientID)
			If TypeOf entity Is Location Then Return g_Permissions.ClientAccess(, DirectCast(entity, Location).ClientID)
			Return True
		End Function
	End Class
End Namespace
