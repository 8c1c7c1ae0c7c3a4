Imports EvvaLin.Data.Interfaces

Namespace BusinessLogic.Permissions
	''' <summary>
	''' Default permissions factory for desktop
	''' </summary>
	Public Class PermissionsFactory
		Implements IPermissionsFactory

		''' <summary>
		''' Create user permissions pack base on current logged user
		''' </summary>
		''' <returns>User permissions pack</returns>
		Public Function CreatePermissionsForCurrentUser() As IAccessPermissions Implements IPermissionsFactory.CreatePermissionsForCurrentUser
			' Read on each call, so permissions follow the user name the loaded settings hold at
			' that moment.
			Dim user As String = modMain.objConfig.Username
			' Each call builds a new pack; none is cached here.
			Return New UserPermissions(user)
		End Function
	End Class
End Namespace
